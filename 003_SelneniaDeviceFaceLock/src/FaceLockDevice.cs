/*
 * Wraps a SecureTransport in a typed client for a face-lock unit. Each public API method builds a
 * MessageBuilder with a request code, writes its arguments in a fixed binary order, sends it
 * through communicate, and parses the reply's BinaryReader in the matching order. The device can
 * also push its own messages once start() begins accepting them. on_remote_transaction routes
 * those by message type to private handlers, which raise the public events. The DeviceUtil
 * instance and the transport are shared by every call, and Dispose releases the transport given to
 * the constructor.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using Selnenia.Device.Connection;
using Selnenia.Device.Util;
using Selnenia.Device.Common;

namespace Selnenia.Device.FaceLock {
    /// <summary>
    /// Every request method blocks on communicate and returns only after the parsed response is in
    /// hand. It reads the reply fields in the same order the device writes them, because the stream
    /// carries no field tags.
    /// </summary>
    public class FaceLockDevice: IDisposable {
        /// <summary>
        /// Static, so the type tag can be read without a connected instance.
        /// </summary>
        public static string device_type { get { return "FaceLock"; } }



        //=====================================================================
        // COMMUNICATION STUFF



        // utilities
        private DeviceUtil util_ = new DeviceUtil();
        /// <summary>
        /// Assigned only in the constructor. It is used by every request, by the re-registration in
        /// on_remote_transaction and by Dispose.
        /// </summary>
        private SecureTransport transport_;

        // constructor
        public FaceLockDevice (SecureTransport transport) {
            // Only stores the transport. It is not started here; start() does that and registers
            // for device-initiated messages.
            transport_ = transport;
        }

        // properties
        public SecureTransport transport { get { return transport_; } }

        // functions

        public MessageParser communicate(MessageBuilder request, uint response_type) {
            // Every API method below funnels through here. util_ receives the expected
            // response_type along with the request, and callers read the reply body from the
            // returned parser's reader.
            return util_.communicate(transport_, request, response_type);
        }

        public void start () {
            // Starts the transport first, then registers on_remote_transaction so device-initiated
            // messages are dispatched. That handler registers itself again after each message it
            // dispatches.
            transport_.start();
            transport_.begin_accept_transaction(on_remote_transaction);
        }



        //=====================================================================
        // DEVICE API



        // GENERAL

        private const uint RoomIdRequest         = 0x30000|0;
        /// <summary>
        /// Message codes follow one scheme: requests are 0x30000 ORed with an operation number, the
        /// matching response is 0x34000 ORed with the same number, and notifications use 0x38000.
        /// For example, RoomIdRequest is 0x30000 and RoomIdResponse is 0x34000, while the user-info
        /// pair is 0x30004 and 0x34004.
        /// </summary>
        private const uint RoomIdResponse        = 0x34000|0;
        private const uint EventNotify           = 0x38000|1;

        /// <summary>
        /// Sends a request with no body. The reply holds a single UTF-16 string read by
        /// SerializeUtil.
        /// </summary>
        public string get_room_id () {
            var request = new MessageBuilder();
            request.type = RoomIdRequest;
            var response = communicate(request, RoomIdResponse);
            var reader = response.reader;

            return SerializeUtil.sm_read_utf16(reader);
        }


        // USERS

        private const uint UserIdListRequest     = 0x30000|2;
        private const uint UserIdListResponse    = 0x34000|2;
        private const uint UserVersionRequest    = 0x30000|3;
        private const uint UserVersionResponse   = 0x34000|3;
        private const uint UserInfoRequest       = 0x30000|4;
        private const uint UserInfoResponse      = 0x34000|4;

        private const uint AddUserRequest        = 0x30000|5;
        private const uint AddUserResponse       = 0x34000|5;
        private const uint ModifyUserRequest     = 0x30000|6;
        private const uint ModifyUserResponse    = 0x34000|6;
        private const uint DeleteUserRequest     = 0x30000|7;
        private const uint DeleteUserResponse    = 0x34000|7;

        /// <summary>
        /// The reply is an Int32 count, then count records, each an Int32 id followed by an Int64
        /// version. A count of zero returns an empty array, and a negative count makes the array
        /// allocation throw OverflowException. A count larger than the body holds makes ReadInt32
        /// or ReadInt64 throw EndOfStreamException.
        /// </summary>
        public UserVersion[] get_all_user_version () {
            var request = new MessageBuilder();
            request.type = UserIdListRequest;
            var response = communicate(request, UserIdListResponse);
            var reader = response.reader;

            int length = reader.ReadInt32();
            var data = new UserVersion[length];
            for (int i = 0; i < data.Length; i++) {
                var user = new UserVersion();
                user.id      = reader.ReadInt32();
                user.version = reader.ReadInt64();
                data[i] = user;
            }

            return data;
        }

        public UserVersion get_user_version (Int32 id) {
            var request = new MessageBuilder();
            request.type = UserVersionRequest;
            request.writer.Write(id);
            var response = communicate(request, UserVersionResponse);
            var reader = response.reader;

            // The reply starts with a presence byte. Zero means no such user, and null is returned
            // without reading further; any other value is followed by the Int64 version.
            int exists = reader.ReadByte();
            if (exists == 0)
                return null;

            var user = new UserVersion();
            // The id is not in the reply body; it is copied from the argument.
            user.id      = id;
            user.version = reader.ReadInt64();
            return user;
        }

        /// <summary>
        /// Reads the shared user body in the order name, valid_from, valid_until, card_id, pin.
        /// Each optional field is preceded by a flag byte, and any nonzero value means present.
        /// write_user_info must keep this exact order, since the stream has no field markers.
        /// </summary>
        static void read_user_info (BinaryReader reader, UserInfo res) {
            res.name = SerializeUtil.sm_read_utf16(reader);

            if (reader.ReadByte() != 0)
                res.valid_from = SerializeUtil.sm_read_time32(reader);
            else res.valid_from = null;

            if (reader.ReadByte() != 0)
                res.valid_until = SerializeUtil.sm_read_time32(reader);
            else res.valid_until = null;

            if (reader.ReadByte() != 0)
                res.card_id = reader.ReadInt64();
            else res.card_id = null;

            if (reader.ReadByte() != 0)
                res.pin = SerializeUtil.sm_read_utf8(reader);
            else res.pin = null;
        }

        /// <summary>
        /// Counterpart of read_user_info, using the same field order. It writes flag 1 before a
        /// present value and a lone 0 for an absent one.
        /// </summary>
        static void write_user_info (BinaryWriter writer, UserInfo user) {
            SerializeUtil.sm_write_utf16(writer, user.name);

            if (user.valid_from != null) {
                writer.Write((byte) 1);
                SerializeUtil.sm_write_time32(writer, user.valid_from.Value);
            } else writer.Write((byte) 0);

            if (user.valid_until != null) {
                writer.Write((byte) 1);
                SerializeUtil.sm_write_time32(writer, user.valid_until.Value);
            } else writer.Write((byte) 0);

            if (user.card_id != null) {
                writer.Write((byte) 1);
                writer.Write(user.card_id.Value);
            } else writer.Write((byte) 0);

            // Unlike the nullable fields, an empty pin counts as absent. A user saved with pin ""
            // therefore reads back from get_user with pin null.
            if (string.IsNullOrEmpty(user.pin)) {
                writer.Write((byte) 0);
            } else {
                writer.Write((byte) 1);
                SerializeUtil.sm_write_utf8(writer, user.pin);
            }
        }

        /// <summary>
        /// Uses the same presence-byte convention as get_user_version. When the user exists, the
        /// Int64 version comes before the user body that read_user_info parses.
        /// </summary>
        public UserInfo get_user (Int32 id) {
            var request = new MessageBuilder();
            request.type = UserInfoRequest;
            request.writer.Write(id);
            var response = communicate(request, UserInfoResponse);
            var reader = response.reader;

            int exists = reader.ReadByte();
            if (exists == 0)
                return null;

            var user = new UserInfo();
            user.id = id;
            user.version = reader.ReadInt64();
            read_user_info(reader, user);
            return user;
        }

        /// <summary>
        /// The request body is the id followed by the user body, with no version. The reply is a
        /// single Int64, returned as is.
        /// </summary>
        public Int64 add_user (UserInfo user) {
            var request = new MessageBuilder();
            request.type = AddUserRequest;
            request.writer.Write(user.id);
            write_user_info(request.writer, user);
            var response = communicate(request, AddUserResponse);
            var reader = response.reader;

            return reader.ReadInt64();
        }

        /// <summary>
        /// Differs from add_user only in writing user.version between the id and the body. The
        /// reply is again a single Int64.
        /// </summary>
        public Int64 modify_user (UserInfo user) {
            var request = new MessageBuilder();
            request.type = ModifyUserRequest;
            request.writer.Write(user.id);
            request.writer.Write(user.version);
            write_user_info(request.writer, user);
            var response = communicate(request, ModifyUserResponse);
            var reader = response.reader;

            return reader.ReadInt64();
        }

        /// <summary>
        /// Sends the id and version from the given UserVersion. The reply body is never read.
        /// </summary>
        public void delete_user (UserVersion user) {
            var request = new MessageBuilder();
            request.type = DeleteUserRequest;
            request.writer.Write(user.id);
            request.writer.Write(user.version);
            communicate(request, DeleteUserResponse);
        }

        // FACES

        private const uint FaceVersionRequest    = 0x30000|8;
        private const uint FaceVersionResponse   = 0x34000|8;
        private const uint FaceDataRequest       = 0x30000|12;
        private const uint FaceDataResponse      = 0x34000|12;

        private const uint AddFaceRequest        = 0x30000|9;
        private const uint AddFaceResponse       = 0x34000|9;
        private const uint ModifyFaceRequest     = 0x30000|10;
        private const uint ModifyFaceResponse    = 0x34000|10;
        private const uint DeleteFaceRequest     = 0x30000|11;
        private const uint DeleteFaceResponse    = 0x34000|11;

        /// <summary>
        /// Presence byte, then Int64 version, the same pattern as get_user_version. The id again
        /// comes from the argument.
        /// </summary>
        public FaceVersion get_face_version (int id) {
            var request = new MessageBuilder();
            request.type = FaceVersionRequest;
            request.writer.Write(id);
            var response = communicate(request, FaceVersionResponse);
            var reader = response.reader;

            var exists = reader.ReadByte();
            if (exists == 0)
                return null;

            var face = new FaceVersion();
            face.id = id;
            face.version = reader.ReadInt64();
            return face;
        }

        public FaceData get_face (int id) {
            var request = new MessageBuilder();
            request.type = FaceDataRequest;
            request.writer.Write(id);
            var response = communicate(request, FaceDataResponse);
            var reader = response.reader;

            var exists = reader.ReadByte();
            if (exists == 0)
                return null;

            var face = new FaceData();
            face.id = id;
            face.version = reader.ReadInt64();
            // The face payload is read by sm_read_binary, the counterpart of the sm_write_binary
            // used in add_face and modify_face.
            face.data = SerializeUtil.sm_read_binary(reader);
            return face;
        }

        /// <summary>
        /// Writes the id and the face blob; face.version is not sent on add. The Int64 in the reply
        /// is returned as is.
        /// </summary>
        public long add_face (FaceData face) {
            var request = new MessageBuilder();
            request.type = AddFaceRequest;
            request.writer.Write(face.id);
            SerializeUtil.sm_write_binary(request.writer, face.data);
            var response = communicate(request, AddFaceResponse);
            var reader = response.reader;

            return reader.ReadInt64();
        }

        /// <summary>
        /// The layout is id, version, blob, placing the version before the payload as modify_user
        /// does.
        /// </summary>
        public long modify_face (FaceData face) {
            var request = new MessageBuilder();
            request.type = ModifyFaceRequest;
            request.writer.Write(face.id);
            request.writer.Write(face.version);
            SerializeUtil.sm_write_binary(request.writer, face.data);
            var response = communicate(request, ModifyFaceResponse);
            var reader = response.reader;

            return reader.ReadInt64();
        }

        /// <summary>
        /// Sends the same id-then-version body as delete_user and ignores the reply body.
        /// </summary>
        public void delete_face (FaceVersion face) {
            var request = new MessageBuilder();
            request.type = DeleteFaceRequest;
            request.writer.Write(face.id);
            request.writer.Write(face.version);
            communicate(request, DeleteFaceResponse);
        }

        // ACTIONS

        private const uint UnlockDoorRequest     = 0x30000|13;
        private const uint UnlockDoorResponse    = 0x34000|13;
        private const uint ShowVerifyErrorRequest= 0x30000|14;
        private const uint ShowVerifyErrorResponse = 0x34000|14;
        private const uint ResetStateRequest     = 0x30000|15;
        private const uint ResetStateResponse    = 0x34000|15;
        private const uint SleepRequest          = 0x30000|16;
        private const uint SleepResponse         = 0x34000|16;

        /// <summary>
        /// The optional timeout is a flag byte: 1 followed by an Int32 when set, or a lone 0 when
        /// null. For example, timeout 5 sends the bytes 01 05 00 00 00, because BinaryWriter writes
        /// integers little-endian.
        /// </summary>
        public void unlock_door (int? timeout) {
            var request = new MessageBuilder();
            request.type = UnlockDoorRequest;

            if (timeout != null) {
                request.writer.Write((byte) 1);
                request.writer.Write((int) timeout);
            } else request.writer.Write((byte) 0);

            communicate(request, UnlockDoorResponse);
        }

        /// <summary>
        /// Uses the same optional-timeout encoding as unlock_door.
        /// </summary>
        public void show_verify_error (int? timeout) {
            var request = new MessageBuilder();
            request.type = ShowVerifyErrorRequest;

            if (timeout != null) {
                request.writer.Write((byte) 1);
                request.writer.Write((int) timeout);
            } else request.writer.Write((byte) 0);

            communicate(request, ShowVerifyErrorResponse);
        }

        /// <summary>
        /// Only the request code is sent, with an empty body; sleep works the same way.
        /// </summary>
        public void reset_state () {
            var request = new MessageBuilder();
            request.type = ResetStateRequest;
            communicate(request, ResetStateResponse);
        }

        /// <summary>
        /// The mode is cast to a byte and sent as the whole body. set_card_capture_mode and
        /// set_pin_input_mode differ only in the request code, whose constants are declared with
        /// the capture-mode group near the end of the class.
        /// </summary>
        public void set_face_capture_mode (CaptureMode mode) {
            var request = new MessageBuilder();
            request.type = SetFaceCaptureModeRequest;
            request.writer.Write((byte) mode);
            communicate(request, SetFaceCaptureModeResponse);
        }

        public void set_card_capture_mode (CaptureMode mode) {
            var request = new MessageBuilder();
            request.type = SetCardCaptureModeRequest;
            request.writer.Write((byte) mode);
            communicate(request, SetCardCaptureModeResponse);
        }

        public void set_pin_input_mode (CaptureMode mode) {
            var request = new MessageBuilder();
            request.type = SetPinInputModeRequest;
            request.writer.Write((byte) mode);
            communicate(request, SetPinInputModeResponse);
        }

        public void sleep () {
            var request = new MessageBuilder();
            request.type = SleepRequest;
            communicate(request, SleepResponse);
        }

        // VERIFICATION LOGS

        private const uint VerificationLogRangeRequest  = 0x30000| 17;
        /// <summary>
        /// Log operations 17 to 24 cover range, fetch and delete for verification logs, fetch and
        /// delete for photo logs, then range, fetch and delete for system logs.
        /// </summary>
        private const uint VerificationLogRangeResponse = 0x34000| 17;
        private const uint VerificationLogRequest       = 0x30000| 18;
        private const uint VerificationLogResponse      = 0x34000| 18;
        private const uint DeleteVerificationLogRequest = 0x30000| 19;
        private const uint DeleteVerificationLogResponse= 0x34000| 19;
        private const uint PhotoLogRequest              = 0x30000| 20;
        private const uint PhotoLogResponse             = 0x34000| 20;
        private const uint DeletePhotoLogRequest        = 0x30000| 21;
        private const uint DeletePhotoLogResponse       = 0x34000| 21;

        private const uint SystemLogRangeRequest        = 0x30000| 22;
        private const uint SystemLogRangeResponse       = 0x34000| 22;
        private const uint SystemLogRequest             = 0x30000| 23;
        private const uint SystemLogResponse            = 0x34000| 23;
        private const uint DeleteSystemLogRequest       = 0x30000| 24;
        private const uint DeleteSystemLogResponse      = 0x34000| 24;

        /// <summary>
        /// Sends an empty body and returns the two Int64 bounds through out parameters in reply
        /// order, start first.
        /// </summary>
        public void get_verification_log_range(out Int64 start, out Int64 end) {
            var request = new MessageBuilder();
            request.type = VerificationLogRangeRequest;

            var response = communicate(request, VerificationLogRangeResponse);
            var reader = response.reader;
            start = reader.ReadInt64();
            end = reader.ReadInt64();
        }

        /// <summary>
        /// Sends the start and end bounds as Int64, then reads an Int32 count and that many
        /// records. The count behaves on zero or negative values as in get_all_user_version.
        /// </summary>
        public VerificationLog[] get_verification_logs (Int64 start, Int64 end) {
            var request = new MessageBuilder();
            request.type = VerificationLogRequest;
            request.writer.Write(start);
            request.writer.Write(end);

            var response = communicate(request, VerificationLogResponse);
            var reader = response.reader;
            int count = reader.ReadInt32();

            var data = new VerificationLog[count];
            for (var i = 0; i < data.Length; i++) {
                var log = new VerificationLog();
                log.id = reader.ReadInt64();
                log.time = SerializeUtil.sm_read_time32(reader);

                // The user id is optional and guarded by a flag byte; a zero flag leaves log.user
                // null.
                if (reader.ReadByte() != 0)
                    log.user = reader.ReadInt32();
                else log.user = null;

                // The Int32 is cast to VerificationStatus without a range check. An unknown code
                // becomes an undefined enum value rather than an exception.
                log.status = (VerificationStatus) reader.ReadInt32();
                // Any nonzero byte sets has_photo to true.
                log.has_photo = reader.ReadByte() != 0;
                data[i] = log;
            }
            return data;
        }

        /// <summary>
        /// Sends the same two Int64 bounds as get_verification_logs; the reply body is ignored.
        /// </summary>
        public void delete_verification_logs(Int64 start, Int64 end) {
            var request = new MessageBuilder();
            request.type = DeleteVerificationLogRequest;
            request.writer.Write(start);
            request.writer.Write(end);
            communicate(request, DeleteVerificationLogResponse);
        }

        /// <summary>
        /// The whole reply body is one binary blob, returned as is.
        /// </summary>
        public byte[] get_photo_log(Int64 id) {
            var request = new MessageBuilder();
            request.type = PhotoLogRequest;
            request.writer.Write(id);

            var response = communicate(request, PhotoLogResponse);
            var reader = response.reader;
            return SerializeUtil.sm_read_binary(reader);
        }

        public void delete_photo_log(Int64 id) {
            var request = new MessageBuilder();
            request.type = DeletePhotoLogRequest;
            request.writer.Write(id);
            communicate(request, DeletePhotoLogResponse);
        }

        public void get_system_log_range(out Int64 start, out Int64 end) {
            var request = new MessageBuilder();
            request.type = SystemLogRangeRequest;

            var response = communicate(request, SystemLogRangeResponse);
            var reader = response.reader;
            start = reader.ReadInt64();
            end = reader.ReadInt64();
        }

        /// <summary>
        /// Each record is an Int64 id, a time32, an Int32 type cast to SystemLogType, and an Int64
        /// param1. Unlike verification records, it has no flag-guarded fields.
        /// </summary>
        public SystemLog[] get_system_logs (Int64 start, Int64 end) {
            var request = new MessageBuilder();
            request.type = SystemLogRequest;
            request.writer.Write(start);
            request.writer.Write(end);

            var response = communicate(request, SystemLogResponse);
            var reader = response.reader;
            int count = reader.ReadInt32();

            var data = new SystemLog[count];
            for (var i = 0; i < data.Length; i++) {
                var log = new SystemLog();
                log.id = reader.ReadInt64();
                log.time = SerializeUtil.sm_read_time32(reader);
                log.type = (SystemLogType) reader.ReadInt32();
                log.param1 = reader.ReadInt64();
                data[i] = log;
            }
            return data;
        }

        public void delete_system_logs(Int64 start, Int64 end) {
            var request = new MessageBuilder();
            request.type = DeleteSystemLogRequest;
            request.writer.Write(start);
            request.writer.Write(end);
            communicate(request, DeleteSystemLogResponse);
        }

        // SETTINGS
        private const uint GetMasterPinRequest       = 0x30000| 25;
        private const uint GetMasterPinResponse      = 0x34000| 25;
        private const uint SetMasterPinRequest       = 0x30000| 26;
        private const uint SetMasterPinResponse      = 0x34000| 26;
        private const uint SetAllowShutdownRequest       = 0x30000| 27;
        private const uint SetAllowShutdownResponse      = 0x34000| 27;
        private const uint GetSyncPeriodRequest    = 0x30000| 28;
        private const uint GetSyncPeriodResponse   = 0x34000| 28;
        private const uint SetSyncPeriodRequest    = 0x30000| 29;
        private const uint SetSyncPeriodResponse   = 0x34000| 29;
        private const uint GetVoltageRequest         = 0x30000 | 30;
        private const uint GetVoltageResponse        = 0x34000 | 30;

        /// <summary>
        /// An empty string from the device is mapped to null, so callers see the absence of a
        /// master PIN as null.
        /// </summary>
        public string get_master_pin () {
            var request = new MessageBuilder();
            request.type = GetMasterPinRequest;

            var response = communicate(request, GetMasterPinResponse);
            var pin = SerializeUtil.sm_read_utf16(response.reader);
            if (pin.Length == 0)
                return null;

            return pin;
        }

        /// <summary>
        /// Null is sent as the empty string, the inverse of get_master_pin's mapping, so null comes
        /// back as null. Unlike user PINs, which write_user_info encodes with sm_write_utf8, the
        /// master PIN is sent as UTF-16.
        /// </summary>
        public void set_master_pin (string pin) {
            if (pin == null)
                pin = "";

            var request = new MessageBuilder();
            request.type = SetMasterPinRequest;
            SerializeUtil.sm_write_utf16(request.writer, pin);
            communicate(request, SetMasterPinResponse);
        }

        public void set_allow_shutdown(bool allow) {
            var request = new MessageBuilder();
            request.type = SetAllowShutdownRequest;
            // Encoded as one byte, 1 for true and 0 for false.
            request.writer.Write((Byte) (allow ? 1 : 0));
            communicate(request, SetAllowShutdownResponse);
        }

        /// <summary>
        /// Static sync period bounds, 10 to 21600, in the seconds unit named by set_sync_period's
        /// parameter.
        /// </summary>
        public static int MinSyncPeriod { get { return  10; } }
        public static int MaxSyncPeriod { get { return  21600; } }

        public int get_sync_period () {
            var request = new MessageBuilder();
            request.type = GetSyncPeriodRequest;

            var response = communicate(request, GetSyncPeriodResponse);
            // The reply is a single Int32, returned without adjustment.
            return response.reader.ReadInt32();
        }

        public void set_sync_period (int seconds) {
            var request = new MessageBuilder();
            request.type = SetSyncPeriodRequest;
            // The seconds value is written as an Int32, exactly as passed.
            request.writer.Write(seconds);
            communicate(request, SetSyncPeriodResponse);
        }

        /// <summary>
        /// A zero flag byte means no reading and returns null. Otherwise the Int32 is treated as
        /// fixed point with 8 fractional bits and divided by 256, so 3200 yields 12.5 and 3072
        /// yields 12.0.
        /// </summary>
        public float? get_voltage () {
            var request = new MessageBuilder();
            request.type = GetVoltageRequest;

            var response = communicate(request, GetVoltageResponse);
            var reader = response.reader;
            if (reader.ReadByte() == 0)
                return null;

            return reader.ReadInt32() / 256.0f;
        }

        //=====================================================================
        // EVENTS



        // IDisposable
        public void Dispose() {
            // Disposes the transport passed to the constructor, so that transport is unusable
            // afterwards even if other code holds it. The null check covers a device built with a
            // null transport.
            if (transport_ != null)
                transport_.Dispose();
        }

        // event notification message handler
        void on_remote_transaction (SecureTransport transport, SecureTransaction transaction, MessageParser message) {
            // Handles device-initiated transactions by dispatching on the message type. Every
            // branch takes over the transaction and disposes it, either after replying or before
            // reading a notification.
            if (transaction == null)
                return;
            switch (message.type) {
            // Type 0 is a connection check, answered with an empty type-2 reply.
            case 0:
                on_check_connection(transaction);
                break;

            case FaceCaptureNotify: on_face_capture_notify(transaction, message); break;
            case CardCaptureNotify: on_card_capture_notify(transaction, message); break;
            case PinCaptureNotify: on_pin_capture_notify(transaction, message); break;
            case VerificationLogNotify: on_verification_log_notify(transaction, message); break;
            case SystemLogNotify: on_system_log_notify(transaction, message); break;
            case PinInputCancelledNotify: on_pin_cancel_notify(transaction, message); break;
            case PowerKeyNotify: on_power_key_notify(transaction, message); break;

            default: {
                try {
                    var response = new MessageBuilder();
                    // Unknown types get a type-2 reply carrying DeviceException.InvalidCommand.
                    // The finally block disposes the transaction even if send throws.
                    response.type = 2;
                    response.writer.Write(DeviceException.InvalidCommand);
                    transaction.send(response);
                } finally {
                    transaction.Dispose();
                }
            } break;
            }
            // Runs once dispatch returns normally, registering for the next incoming transaction.
            transport_.begin_accept_transaction(on_remote_transaction);
        }

        /// <summary>
        /// Replies with type 2 and an empty body, the same type the default branch uses for its
        /// error reply. The transaction is disposed whether or not send succeeds.
        /// </summary>
        void on_check_connection (SecureTransaction transaction) {
            try {
                var response = new MessageBuilder();
                response.type = 2;
                transaction.send(response);
            } finally { transaction.Dispose(); }
        }

        // face capture

        private const uint FaceCaptureNotify   = 0x38000|32;

        void on_face_capture_notify (SecureTransaction transaction, MessageParser message) {
            // The transaction is disposed first and no reply is built. The payload is then read
            // from the message already received, so these notifications need no answer from this
            // side.
            transaction.Dispose();
            var reader = message.reader;
            var data = SerializeUtil.sm_read_binary(reader);

            // Copies the event to a local before the null check, so a subscriber removed on
            // another thread between check and call cannot cause a NullReferenceException. Each
            // notify handler follows the same pattern.
            var handler = on_capture_face;
            if (handler != null) handler(data);
        }

        /// <summary>
        /// Raised with the raw blob from the notification, on the thread that runs
        /// on_remote_transaction.
        /// </summary>
        public event FaceCaptureHandler on_capture_face;



        // card capture

        private const uint CardCaptureNotify   = 0x38000|33;

        /// <summary>
        /// Same flow as on_face_capture_notify, with the card payload read as a binary blob.
        /// </summary>
        void on_card_capture_notify (SecureTransaction transaction, MessageParser message) {
            transaction.Dispose();
            var reader = message.reader;
            var data = SerializeUtil.sm_read_binary(reader);

            var handler = on_capture_card;
            if (handler != null) handler(data);
        }

        public event CardCaptureHandler on_capture_card;



        // pin capture

        private const uint PinCaptureNotify   = 0x38000|34;

        void on_pin_capture_notify (SecureTransaction transaction, MessageParser message) {
            transaction.Dispose();
            var reader = message.reader;
            // The PIN payload is UTF-8, the encoding write_user_info also uses for user PINs.
            var data = SerializeUtil.sm_read_utf8(reader);

            var handler = on_capture_pin;
            if (handler != null) handler(data);
        }

        public event PinCaptureHandler on_capture_pin;



        // verification log notification

        private const uint VerificationLogNotify   = 0x38000|35;

        void on_verification_log_notify (SecureTransaction transaction, MessageParser message) {
            transaction.Dispose();
            var reader = message.reader;
            // The body is only an Int64 id, so subscribers receive the id and not the log record.
            var id = reader.ReadInt64();

            var handler = on_verification_log;
            if (handler != null) handler(id);
        }

        public event VerificationLogHandler on_verification_log;



        // system log notification

        private const uint SystemLogNotify   = 0x38000|36;

        void on_system_log_notify (SecureTransaction transaction, MessageParser message) {
            transaction.Dispose();
            var reader = message.reader;
            // Same shape as the verification log notification: an Int64 id only.
            var id = reader.ReadInt64();

            var handler = on_system_log;
            if (handler != null) handler(id);
        }

        public event SystemLogHandler on_system_log;



        // pin input cancel notify
        private const uint PinInputCancelledNotify = 0x38000|37;

        void on_pin_cancel_notify (SecureTransaction transaction, MessageParser message) {
            // No payload is read; the message body is ignored and the event is raised with no
            // arguments.
            transaction.Dispose();
            var handler = on_pin_cancel;
            if (handler != null) handler();
        }

        public event PinInputCancellationHandler on_pin_cancel;

        // power key notify
        private const uint PowerKeyNotify = 0x38000|41;

        void on_power_key_notify (SecureTransaction transaction, MessageParser message) {
            // Like the pin-cancel handler, this reads no payload.
            transaction.Dispose();
            var handler = on_power_key;
            if (handler != null) handler();
        }

        public event PowerKeyDetectionHandler on_power_key;



        // capture modes requests
        private const byte Credential_Face       = 0;
        private const byte Credential_Card       = 1;
        private const byte Credential_Pin        = 2;

        private const uint SetFaceCaptureModeRequest     = 0x30000|38;
        /// <summary>
        /// Operation numbers 38 to 40 back the three set_*_mode methods defined with the other
        /// actions.
        /// </summary>
        private const uint SetFaceCaptureModeResponse    = 0x34000|38;
        private const uint SetCardCaptureModeRequest     = 0x30000|39;
        private const uint SetCardCaptureModeResponse    = 0x34000|39;
        private const uint SetPinInputModeRequest       = 0x30000|40;
        private const uint SetPinInputModeResponse      = 0x34000|40;

        #region from Util

        /// <summary>
        /// Thin wrappers over DeviceUtil that pass transport_, so these operations use the same
        /// connection as the rest of the API.
        /// </summary>
        public void stop_job (uint id) { util_.stop_job(transport_, id); }
        public Job[] query_jobs () { return util_.query_jobs(transport_); }
        public void ping () { util_.ping(transport_); }

        /// <summary>
        /// get_time and set_time work in DateTime; their wire encoding is handled inside
        /// DeviceUtil.
        /// </summary>
        public DateTime get_time () { return util_.get_time(transport_); }
        public void set_time (DateTime time) { util_.set_time(transport_, time); }
        public void clear_data () { util_.clear_data(transport_); }
        public void shutdown () { util_.shutdown(transport_); }
        public void restart () { util_.restart(transport_); }
        public VersionInfo get_version () { return util_.get_version(transport_); }
        #endregion

        private static readonly DateTime Epoch = new DateTime(1970, 1, 1);
    }
}
