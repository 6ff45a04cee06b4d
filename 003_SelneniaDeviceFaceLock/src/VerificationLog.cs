/*
 * Data record of one verification event: its time, a nullable user id, a status code, and whether
 * a photo exists.
 */
using System;

namespace Selnenia.Device.FaceLock 
{
    public class VerificationLog
    {
        public long id{get;set;}
        public int? user{get;set;}
        public VerificationStatus status{get;set;}
        public DateTime time{get;set;}
        public bool has_photo { get; set; }
    }
}
