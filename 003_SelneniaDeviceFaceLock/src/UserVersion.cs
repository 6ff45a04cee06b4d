/*
 * Holds a user id and version, with the id bounds exposed as static readonly fields.
 */
namespace Selnenia.Device.FaceLock
{
    public class UserVersion
    {
        public int id { get; set; }
        public long version { get; set; }

        public static readonly int MinId = 1;
        public static readonly int MaxId = 99999999;
    }
}
