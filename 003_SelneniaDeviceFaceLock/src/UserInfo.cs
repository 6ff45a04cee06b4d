/*
 * User record that adds a name, an optional validity window, an optional card and a PIN to
 * UserVersion's id and version.
 */
using System;

namespace Selnenia.Device.FaceLock
{
    public class UserInfo : UserVersion
    {
        public string name { get; set; }
        public DateTime? valid_from { get; set; }
        public DateTime? valid_until { get; set; }
        public long? card_id { get; set; }
        public string pin { get; set; }
    }
}
