/*
 * Encodes the requests that every device understands and decodes their replies, each through the
 * inherited communicate. communicate opens a transaction, sends, waits for one reply, and turns a
 * status reply with an error code, or a reply of the wrong type, into DeviceException. Each
 * request type pairs with a response type of the same low number. The methods keep no state of
 * their own, so one instance can serve many transports.
 */
using System;
using Selnenia.Device.Common;
using Selnenia.Device.Connection;

namespace Selnenia.Device.Util
{
    /// <summary>
    /// Requests that every kind of device answers. A ping is the connection probe (type 0),
    /// answered by an empty status reply.
    /// </summary>
    public class DeviceUtil : SynchronousTransaction
    {
        private const uint ProbeRequest          = 0;
        /// <summary>
        /// Requests are 0x10000 plus a number and their replies 0x14000 plus the same number, so
        /// stop_job sends 0x10001 and accepts only 0x14001.
        /// </summary>
        private const uint StopJobRequest        = 0x10000|1;
        private const uint StopJobResponse       = 0x14000|1;
        private const uint QueryJobsRequest      = 0x10000|2;
        private const uint QueryJobsResponse     = 0x14000|2;
        private const uint GetTimeRequest        = 0x10000|3;
        private const uint GetTimeResponse       = 0x14000|3;
        private const uint SetTimeRequest        = 0x10000|4;
        private const uint SetTimeResponse       = 0x14000|4;
        private const uint ClearDataRequest      = 0x10000|5;
        private const uint ClearDataResponse     = 0x14000|5;
        private const uint ShutdownRequest       = 0x10000|6;
        private const uint ShutdownResponse      = 0x14000|6;
        private const uint RestartRequest        = 0x10000|7;
        private const uint RestartResponse       = 0x14000|7;
        private const uint VersionRequest        = 0x10000|8;
        private const uint VersionResponse       = 0x14000|8;

        /// <summary>
        /// A fresh builder per call, so no payload bytes carry over between requests.
        /// </summary>
        static MessageBuilder request (uint type) {
            var request = new MessageBuilder();
            request.type = type;
            return request;
        }

        public void stop_job (SecureTransport transport, uint id) {
            var message = request(StopJobRequest);
            message.writer.Write(id);
            communicate(transport, message, StopJobResponse);
        }

        /// <summary>
        /// The reply is a 32-bit count, then for each job a 32-bit id and a length-prefixed UTF-16
        /// name. A negative count makes the array allocation throw.
        /// </summary>
        public Job[] query_jobs (SecureTransport transport) {
            var reader = communicate(transport, request(QueryJobsRequest), QueryJobsResponse).reader;
            var jobs = new Job[reader.ReadInt32()];
            for (int i = 0; i < jobs.Length; i++) {
                jobs[i] = new Job();
                jobs[i].id = reader.ReadUInt32();
                jobs[i].name = SerializeUtil.sm_read_utf16(reader);
            }
            return jobs;
        }

        /// <summary>
        /// The probe expects the status type itself. communicate throws only when that status
        /// carries 4 or more bytes, so an empty status returns normally.
        /// </summary>
        public void ping (SecureTransport transport) {
            communicate(transport, request(ProbeRequest), StatusResponse);
        }

        public DateTime get_time (SecureTransport transport) {
            // Reads 32-bit seconds since the epoch, so the result has whole-second precision.
            return SerializeUtil.sm_read_time32(communicate(transport, request(GetTimeRequest), GetTimeResponse).reader);
        }

        public void set_time (SecureTransport transport, DateTime time) {
            var message = request(SetTimeRequest);
            SerializeUtil.sm_write_time32(message.writer, time);
            communicate(transport, message, SetTimeResponse);
        }

        public void clear_data (SecureTransport transport) {
            communicate(transport, request(ClearDataRequest), ClearDataResponse);
        }

        public void shutdown (SecureTransport transport) {
            communicate(transport, request(ShutdownRequest), ShutdownResponse);
        }

        public void restart (SecureTransport transport) {
            communicate(transport, request(RestartRequest), RestartResponse);
        }

        public VersionInfo get_version (SecureTransport transport) {
            // The reply holds two length-prefixed UTF-16 strings, device type first and then
            // firmware, read in that order.
            var reader = communicate(transport, request(VersionRequest), VersionResponse).reader;
            var version = new VersionInfo();
            version.device_type = SerializeUtil.sm_read_utf16(reader);
            version.firmware = SerializeUtil.sm_read_utf16(reader);
            return version;
        }
    }
}
