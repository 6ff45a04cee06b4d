/*
 * Holds an integer id and a 64-bit version number, with no validation.
 */
namespace Selnenia.Device.FaceLock
{
    public class FaceVersion
    {
        public int id { get; set; }

        public long version { get; set; }
    }
}
