namespace Selnenia.Device.Common
{
    /// <summary>
    /// A task running on the device, as query_jobs lists it; stop_job takes its id.
    /// </summary>
    public class Job
    {
        public uint id { get; set; }
        public string name { get; set; }
    }
}
