/*
 * Plain data record for one system log entry, with a SystemLogType and a single long parameter.
 */
using System;

namespace Selnenia.Device.FaceLock
{
    public class SystemLog
    {
        public long id { get; set; }
        public DateTime time { get; set; }
        public SystemLogType type { get; set; }
        public long param1 { get; set; }
    }
}
