/*
 * Adds a raw byte payload to the inherited id and version number.
 */
namespace Selnenia.Device.FaceLock
{
    public class FaceData : FaceVersion
    {
        public byte[] data { get; set; }
    }
}
