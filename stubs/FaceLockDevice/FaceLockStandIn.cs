// Stand-in for the face-lock device (a device is not rebuilt). It listens on 127.0.0.1 at a free
// port, speaks the same SecureTransport, and answers the requests of FaceLockDevice and DeviceUtil
// in their layouts from what it keeps. Its push_ and request methods make it send notifications.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Selnenia.Device.Common;
using Selnenia.Device.Connection;
using Selnenia.Device.FaceLock;
using Selnenia.Device.Util;

namespace StandIns.FaceLock
{
    public class FaceLockStandIn : IDisposable
    {
        private const uint StatusResponse = 2;
        private const uint FaceCaptureNotify = 0x38000|32;
        private const uint CardCaptureNotify = 0x38000|33;
        private const uint PinCaptureNotify = 0x38000|34;
        private const uint VerificationLogNotify = 0x38000|35;
        private const uint SystemLogNotify = 0x38000|36;
        private const uint PinInputCancelledNotify = 0x38000|37;
        private const uint PowerKeyNotify = 0x38000|41;
        private const uint ShutdownRequest = 0x10000|6;
        private static readonly string[] CaptureNames = { "face capture", "card capture", "pin input" };

        class Record
        {
            public long version;
            public byte[] data;
        }

        private readonly byte[] key_;
        private readonly TcpListener listener_ = new TcpListener(IPAddress.Loopback, 0);
        private readonly List<SecureTransport> connections_ = new List<SecureTransport>();
        private readonly object lock_ = new object();

        private readonly Dictionary<int, Record> users_ = new Dictionary<int, Record>();
        private readonly Dictionary<int, Record> faces_ = new Dictionary<int, Record>();
        private long version_;
        private readonly SortedDictionary<long, VerificationLog> verification_logs_ = new SortedDictionary<long, VerificationLog>();
        private readonly Dictionary<long, byte[]> photos_ = new Dictionary<long, byte[]>();
        private long next_verification_log_ = 1;
        private readonly SortedDictionary<long, SystemLog> system_logs_ = new SortedDictionary<long, SystemLog>();
        private long next_system_log_ = 1;
        private TimeSpan clock_offset_;

        public string room_id = "Room 101";
        public string master_pin = "";
        public bool allow_shutdown;
        public int sync_period = 60;
        /// <summary>Volts times 256, or null when there is no reading.</summary>
        public int? voltage = 3200;
        /// <summary>The door and display: "idle", "unlocked", "verify error" or "sleep", for state_timeout seconds.</summary>
        public string state = "idle";
        public int state_timeout;
        /// <summary>The default of unlock_door and show_verify_error when no timeout is given.</summary>
        public const int DefaultTimeout = 5;
        /// <summary>The face, card and PIN capture modes; each one not Idle is a job whose id is its index.</summary>
        public readonly CaptureMode[] capture_modes = new CaptureMode[3];

        public FaceLockStandIn (byte[] key) {
            key_ = key;
        }

        public int port { get; private set; }

        public void start () {
            listener_.Start();
            port = ((IPEndPoint) listener_.LocalEndpoint).Port;
            new Thread(accept_connections) { IsBackground = true }.Start();
        }

        void accept_connections () {
            try {
                while (true) {
                    var transport = new SecureTransport(listener_.AcceptTcpClient(), key_);
                    lock (lock_) connections_.Add(transport);
                    transport.start();
                    transport.begin_accept_transaction(on_request);
                }
            } catch (Exception) {
                // the listener was stopped
            }
        }

        public void Dispose () {
            listener_.Stop();
            lock (lock_) {
                foreach (var connection in connections_)
                    connection.Dispose();
                connections_.Clear();
            }
        }

        DateTime now { get { return DateTime.Now + clock_offset_; } }

        //=====================================================================
        // REQUESTS

        void on_request (SecureTransport transport, SecureTransaction transaction, MessageParser message) {
            if (transaction == null) {
                lock (lock_) connections_.Remove(transport);
                return;
            }
            var reply = new MessageBuilder();
            reply.type = message.type == 0 ? StatusResponse : message.type | 0x4000;
            try {
                lock (lock_) answer(message.type, message.reader, reply.writer);
            } catch (DeviceException e) {
                reply = new MessageBuilder();
                reply.type = StatusResponse;
                reply.writer.Write(e.code);
            }
            try {
                transaction.send(reply);
            } finally { transaction.Dispose(); }
            if (message.type == ShutdownRequest)
                Dispose();
            else transport.begin_accept_transaction(on_request);
        }

        static byte[] rest (BinaryReader reader) {
            return reader.ReadBytes((int) (reader.BaseStream.Length - reader.BaseStream.Position));
        }

        void answer (uint type, BinaryReader reader, BinaryWriter reply) {
            switch (type) {
            case 0: break;                                          // connection probe
            case 0x30000|0: SerializeUtil.sm_write_utf16(reply, room_id); break;

            case 0x30000|2:
                reply.Write(users_.Count);
                foreach (var user in users_) {
                    reply.Write(user.Key);
                    reply.Write(user.Value.version);
                }
                break;
            case 0x30000|3: read(users_, reader.ReadInt32(), false, reply); break;
            case 0x30000|4: read(users_, reader.ReadInt32(), true, reply); break;
            case 0x30000|5: add(users_, reader.ReadInt32(), reader, SystemLogType.UserAdded, reply); break;
            case 0x30000|6: modify(users_, reader, SystemLogType.UserModified, reply); break;
            case 0x30000|7: delete(users_, reader, SystemLogType.UserDeleted); break;

            case 0x30000|8: read(faces_, reader.ReadInt32(), false, reply); break;
            case 0x30000|12: read(faces_, reader.ReadInt32(), true, reply); break;
            case 0x30000|9: add(faces_, reader.ReadInt32(), reader, SystemLogType.FaceAdded, reply); break;
            case 0x30000|10: modify(faces_, reader, SystemLogType.FaceModified, reply); break;
            case 0x30000|11: delete(faces_, reader, SystemLogType.FaceDeleted); break;

            case 0x30000|13: set_state("unlocked", reader); break;
            case 0x30000|14: set_state("verify error", reader); break;
            case 0x30000|15: state = "idle"; state_timeout = 0; break;
            case 0x30000|16: state = "sleep"; state_timeout = 0; break;
            case 0x30000|38: capture_modes[0] = (CaptureMode) reader.ReadByte(); break;
            case 0x30000|39: capture_modes[1] = (CaptureMode) reader.ReadByte(); break;
            case 0x30000|40: capture_modes[2] = (CaptureMode) reader.ReadByte(); break;

            case 0x30000|17: write_range(verification_logs_, next_verification_log_, reply); break;
            case 0x30000|18: {
                var logs = in_range(verification_logs_, reader);
                reply.Write(logs.Count);
                foreach (var log in logs) {
                    reply.Write(log.id);
                    SerializeUtil.sm_write_time32(reply, log.time);
                    reply.Write((byte) (log.user != null ? 1 : 0));
                    if (log.user != null) reply.Write(log.user.Value);
                    reply.Write((int) log.status);
                    reply.Write((byte) (log.has_photo ? 1 : 0));
                }
            } break;
            case 0x30000|19:
                foreach (var log in in_range(verification_logs_, reader)) {
                    verification_logs_.Remove(log.id);
                    photos_.Remove(log.id);
                }
                break;
            case 0x30000|20: {
                byte[] photo;
                if (!photos_.TryGetValue(reader.ReadInt64(), out photo))
                    throw new DeviceException(DeviceException.NotFound);
                SerializeUtil.sm_write_binary(reply, photo);
            } break;
            case 0x30000|21: {
                var id = reader.ReadInt64();
                photos_.Remove(id);
                if (verification_logs_.ContainsKey(id)) verification_logs_[id].has_photo = false;
            } break;

            case 0x30000|22: write_range(system_logs_, next_system_log_, reply); break;
            case 0x30000|23: {
                var logs = in_range(system_logs_, reader);
                reply.Write(logs.Count);
                foreach (var log in logs) {
                    reply.Write(log.id);
                    SerializeUtil.sm_write_time32(reply, log.time);
                    reply.Write((int) log.type);
                    reply.Write(log.param1);
                }
            } break;
            case 0x30000|24:
                foreach (var log in in_range(system_logs_, reader))
                    system_logs_.Remove(log.id);
                break;

            case 0x30000|25: SerializeUtil.sm_write_utf16(reply, master_pin); break;
            case 0x30000|26: master_pin = SerializeUtil.sm_read_utf16(reader); break;
            case 0x30000|27: allow_shutdown = reader.ReadByte() != 0; break;
            case 0x30000|28: reply.Write(sync_period); break;
            case 0x30000|29: sync_period = reader.ReadInt32(); break;
            case 0x30000|30:
                reply.Write((byte) (voltage != null ? 1 : 0));
                if (voltage != null) reply.Write(voltage.Value);
                break;

            // DeviceUtil
            case 0x10000|1: {
                var id = reader.ReadUInt32();
                if (id >= capture_modes.Length || capture_modes[id] == CaptureMode.Idle)
                    throw new DeviceException(DeviceException.NotFound);
                capture_modes[id] = CaptureMode.Idle;
            } break;
            case 0x10000|2: {
                var running = Enumerable.Range(0, capture_modes.Length).Where(i => capture_modes[i] != CaptureMode.Idle).ToList();
                reply.Write(running.Count);
                foreach (var i in running) {
                    reply.Write((uint) i);
                    SerializeUtil.sm_write_utf16(reply, CaptureNames[i] + " (" + capture_modes[i] + ")");
                }
            } break;
            case 0x10000|3: SerializeUtil.sm_write_time32(reply, now); break;
            case 0x10000|4: clock_offset_ = SerializeUtil.sm_read_time32(reader) - DateTime.Now; break;
            case 0x10000|5:
                users_.Clear();
                faces_.Clear();
                verification_logs_.Clear();
                photos_.Clear();
                system_logs_.Clear();
                break;
            case ShutdownRequest: log(SystemLogType.TurnOff, 0); break;
            case 0x10000|7:
                log(SystemLogType.TurnOff, 0);
                Array.Clear(capture_modes, 0, capture_modes.Length);
                state = "idle";
                log(SystemLogType.TurnOn, 0);
                break;
            case 0x10000|8:
                SerializeUtil.sm_write_utf16(reply, FaceLockDevice.device_type);
                // The second string is fixed text here, the same on every call, rather than
                // anything read from a device.
                SerializeUtil.sm_write_utf16(reply, "stand-in 1.0");
                break;

            default: throw new DeviceException(DeviceException.InvalidCommand);
            }
        }

        void set_state (string state, BinaryReader reader) {
            this.state = state;
            state_timeout = reader.ReadByte() != 0 ? reader.ReadInt32() : DefaultTimeout;
        }

        // Users and faces: each change gives the record the next version; modify and delete must
        // name the current one, and add an id that is not there.

        void read (Dictionary<int, Record> records, int id, bool with_data, BinaryWriter reply) {
            Record record;
            if (!records.TryGetValue(id, out record)) {
                reply.Write((byte) 0);
                return;
            }
            reply.Write((byte) 1);
            reply.Write(record.version);
            if (with_data) reply.Write(record.data);
        }

        void add (Dictionary<int, Record> records, int id, BinaryReader reader, SystemLogType type, BinaryWriter reply) {
            if (records.ContainsKey(id))
                throw new DeviceException(DeviceException.VersionMismatch);
            records[id] = new Record { version = ++version_, data = rest(reader) };
            reply.Write(version_);
            log(type, id);
        }

        void modify (Dictionary<int, Record> records, BinaryReader reader, SystemLogType type, BinaryWriter reply) {
            var id = current(records, reader);
            records.Remove(id);
            add(records, id, reader, type, reply);
        }

        void delete (Dictionary<int, Record> records, BinaryReader reader, SystemLogType type) {
            var id = current(records, reader);
            records.Remove(id);
            log(type, id);
        }

        static int current (Dictionary<int, Record> records, BinaryReader reader) {
            var id = reader.ReadInt32();
            var version = reader.ReadInt64();
            Record record;
            if (!records.TryGetValue(id, out record) || record.version != version)
                throw new DeviceException(DeviceException.VersionMismatch);
            return id;
        }

        // Logs: a range runs from the first id held to the next id to be given, that one excluded.

        static void write_range<T> (SortedDictionary<long, T> logs, long next, BinaryWriter reply) {
            reply.Write(logs.Count > 0 ? logs.Keys.First() : next);
            reply.Write(next);
        }

        static List<T> in_range<T> (SortedDictionary<long, T> logs, BinaryReader reader) {
            var start = reader.ReadInt64();
            var end = reader.ReadInt64();
            return logs.Where(log => log.Key >= start && log.Key < end).Select(log => log.Value).ToList();
        }

        void log (SystemLogType type, long param1) {
            var log = new SystemLog { id = next_system_log_++, time = now, type = type, param1 = param1 };
            system_logs_.Add(log.id, log);
            push(SystemLogNotify, writer => writer.Write(log.id));
        }

        //=====================================================================
        // NOTIFICATIONS

        void push (uint type, Action<BinaryWriter> write) {
            List<SecureTransport> connections;
            lock (lock_) connections = connections_.ToList();
            foreach (var connection in connections) {
                try {
                    using (var transaction = connection.begin_transaction()) {
                        var message = new MessageBuilder();
                        message.type = type;
                        write(message.writer);
                        transaction.send(message);
                    }
                } catch (IOException) {
                    // that host has gone
                }
            }
        }

        public void push_face_capture (byte[] image) { push(FaceCaptureNotify, writer => SerializeUtil.sm_write_binary(writer, image)); }
        public void push_card_capture (byte[] card) { push(CardCaptureNotify, writer => SerializeUtil.sm_write_binary(writer, card)); }
        public void push_pin_capture (string pin) { push(PinCaptureNotify, writer => SerializeUtil.sm_write_utf8(writer, pin)); }
        public void push_pin_cancel () { push(PinInputCancelledNotify, writer => { }); }
        public void push_power_key () { push(PowerKeyNotify, writer => { }); }

        /// <summary>
        /// Records a verification, with its photo unless that is null, and notifies it.
        /// </summary>
        public long push_verification_log (int? user, VerificationStatus status, byte[] photo) {
            var log = new VerificationLog { user = user, status = status, has_photo = photo != null };
            lock (lock_) {
                log.id = next_verification_log_++;
                log.time = now;
                verification_logs_.Add(log.id, log);
                if (photo != null) photos_.Add(log.id, photo);
            }
            push(VerificationLogNotify, writer => writer.Write(log.id));
            return log.id;
        }

        /// <summary>
        /// Opens a transaction of the given type with no payload on the first connection, such as
        /// the connection probe (type 0), and returns the host's reply.
        /// </summary>
        public MessageParser request (uint type) {
            SecureTransport connection;
            lock (lock_) connection = connections_.First();
            using (var transaction = connection.begin_transaction()) {
                var message = new MessageBuilder();
                message.type = type;
                transaction.send(message);
                return transaction.receive();
            }
        }
    }
}
