namespace Selnenia.Device.Common
{
    /// <summary>
    /// What get_version reports: the device type (such as FaceLockDevice.device_type) and its
    /// firmware version.
    /// </summary>
    public class VersionInfo
    {
        public string device_type { get; set; }
        public string firmware { get; set; }
    }
}
