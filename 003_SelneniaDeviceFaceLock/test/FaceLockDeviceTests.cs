/*
 * xUnit builds a new instance for each test, so every test gets a fresh FaceLockStandIn and
 * connection from the constructor and tears both down in Dispose. Tests call FaceLockDevice and
 * check the result through the device's own reads or through FaceLockStandIn's exposed state.
 * Event tests push from FaceLockStandIn and wait with a bounded timeout. Several checks compare
 * object arrays, so boxed types matter: an int and a long of equal value are not equal.
 */
using System;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Threading;
using Selnenia.Device.Common;
using Selnenia.Device.Connection;
using StandIns.FaceLock;
using Xunit;

namespace Selnenia.Device.FaceLock.Tests
{
    /// <summary>
    /// Each test runs FaceLockDevice against its own stand-in device on 127.0.0.1.
    /// </summary>
    public class FaceLockDeviceTests : IDisposable
    {
        /// <summary>
        /// Bytes 1 to 32 form a fixed 32-byte AES key given to both ends, so frames decrypt on each
        /// side.
        /// </summary>
        static readonly byte[] Key = Enumerable.Range(1, 32).Select(i => (byte) i).ToArray();
        const int Wait = 5000;

        readonly FaceLockStandIn stand_in = new FaceLockStandIn(Key);
        readonly FaceLockDevice device;

        public FaceLockDeviceTests () {
            stand_in.start();
            device = new FaceLockDevice(new SecureTransport(new TcpClient("127.0.0.1", stand_in.port), Key));
            device.start();
            // once the stand-in answers, it holds the connection and can push to it
            device.ping();
        }

        /// <summary>
        /// The device is disposed before FaceLockStandIn. Events_NothingDeliveredAfterDispose has
        /// already disposed the device, so its Dispose runs a second time there.
        /// </summary>
        public void Dispose () {
            device.Dispose();
            stand_in.Dispose();
        }

        /// <summary>
        /// Assert.Throws matches the exact type, so a subclass of DeviceException, or no exception
        /// at all, fails the test. Otherwise the device's code is returned for comparison.
        /// </summary>
        static int code (Action call) {
            return Assert.Throws<DeviceException>(call).code;
        }

        [Fact]
        public void RoomIdPingAndVersion () {
            Assert.Equal("Room 101", device.get_room_id());
            device.ping();
            Assert.Equal(FaceLockDevice.device_type, device.get_version().device_type);
        }

        [Fact]
        public void Communicate_ReplyOfAnotherType_Throws () {
            // Passes only when the reply is neither 0x34001 nor a status carrying a code, because
            // communicate would return the first and throw that code for the second.
            var request = new MessageBuilder { type = 0x30000 };
            Assert.Equal(DeviceException.UnexpectedResponse, code(() => device.communicate(request, 0x34001)));
        }

        [Fact]
        public void Users_AddReadModifyDelete () {
            // This card_id needs more than 32 bits and the time carries seconds, so both are
            // checked to survive the round trip exactly.
            var user = new UserInfo { id = 12, name = "Zoë Lima", valid_from = new DateTime(2026, 1, 2, 3, 4, 5),
                                      card_id = 987654321012, pin = "0042" };
            var first = device.add_user(user);
            device.add_user(new UserInfo { id = 13, name = "Rui" });

            var read = device.get_user(12);
            // An unset valid_until reads back as null. The literal 987654321012L must be long
            // because boxed values are compared together with their types.
            Assert.Equal(new object[] { 12, first, "Zoë Lima", new DateTime(2026, 1, 2, 3, 4, 5), null, 987654321012L, "0042" },
                         new object[] { read.id, read.version, read.name, read.valid_from, read.valid_until, read.card_id, read.pin });
            // Sorted first because the order in which the device lists versions is not assumed.
            Assert.Equal(new[] { 12, 13 }, device.get_all_user_version().Select(u => u.id).OrderBy(id => id));

            read.valid_until = new DateTime(2027, 1, 1);
            // Setting card_id to null and then modifying must clear it, which the next read
            // checks.
            read.card_id = null;
            var second = device.modify_user(read);
            // Each modify yields a larger version than the one it replaced.
            Assert.True(second > first);
            var modified = device.get_user(12);
            Assert.Equal(new object[] { second, new DateTime(2027, 1, 1), null }, new object[] { modified.version, modified.valid_until, modified.card_id });
            Assert.Equal(second, device.get_user_version(12).version);

            device.delete_user(modified);
            Assert.Null(device.get_user(12));
            Assert.Null(device.get_user_version(12));
            Assert.Equal(new[] { 13 }, device.get_all_user_version().Select(u => u.id));
        }

        [Fact]
        public void Users_StaleVersionRefused_EmptyPinReadAsNull () {
            var user = new UserInfo { id = 5, name = "Ana", pin = "" };
            user.version = device.add_user(user);
            // An empty PIN written by add_user comes back as null, not as an empty string.
            Assert.Null(device.get_user(5).pin);

            // stale keeps the version from add_user. After the modify below, that version no
            // longer matches the device's copy.
            var stale = new UserInfo { id = 5, name = "Ana", version = user.version };
            user.version = device.modify_user(user);
            Assert.Equal(DeviceException.VersionMismatch, code(() => device.modify_user(stale)));
            Assert.Equal(DeviceException.VersionMismatch, code(() => device.delete_user(stale)));
            // Even add_user for an existing id with an old version is refused with
            // VersionMismatch.
            Assert.Equal(DeviceException.VersionMismatch, code(() => device.add_user(stale)));
            Assert.Equal(user.version, device.get_user(5).version);
        }

        [Fact]
        public void Faces_AddReadModifyDelete_StaleVersionRefused () {
            var face = new FaceData { id = 3, data = new byte[] { 1, 2, 3 } };
            face.version = device.add_face(face);
            Assert.Equal(new byte[] { 1, 2, 3 }, device.get_face(3).data);
            Assert.Equal(face.version, device.get_face_version(3).version);

            // Captured before modify_face, so its version is one step behind once that call
            // returns.
            var stale = new FaceData { id = 3, version = face.version, data = new byte[0] };
            face.data = new byte[] { 4, 5 };
            face.version = device.modify_face(face);
            var read = device.get_face(3);
            Assert.Equal(new object[] { face.version, new byte[] { 4, 5 } }, new object[] { read.version, read.data });
            Assert.Equal(DeviceException.VersionMismatch, code(() => device.modify_face(stale)));
            Assert.Equal(DeviceException.VersionMismatch, code(() => device.delete_face(stale)));

            device.delete_face(face);
            Assert.Null(device.get_face(3));
            Assert.Null(device.get_face_version(3));
        }

        [Fact]
        public void DoorAndCaptureActions () {
            // The argument becomes FaceLockStandIn's state_timeout. show_verify_error(null) below
            // falls back to FaceLockStandIn.DefaultTimeout.
            device.unlock_door(8);
            Assert.Equal(new object[] { "unlocked", 8 }, new object[] { stand_in.state, stand_in.state_timeout });
            device.show_verify_error(null);
            Assert.Equal(new object[] { "verify error", FaceLockStandIn.DefaultTimeout }, new object[] { stand_in.state, stand_in.state_timeout });
            device.sleep();
            Assert.Equal("sleep", stand_in.state);
            device.reset_state();
            Assert.Equal("idle", stand_in.state);

            device.set_face_capture_mode(CaptureMode.Single);
            device.set_card_capture_mode(CaptureMode.Contiguous);
            device.set_pin_input_mode(CaptureMode.ContiguousPrompt);
            // capture_modes records the three settings in the order they were sent: face, then
            // card, then PIN.
            Assert.Equal(new[] { CaptureMode.Single, CaptureMode.Contiguous, CaptureMode.ContiguousPrompt }, stand_in.capture_modes);
        }

        [Fact]
        public void VerificationAndPhotoLogs () {
            // Counts down once per pushed log; both must be announced before the logs are read.
            var notified = new CountdownEvent(2);
            device.on_verification_log += id => notified.Signal();
            var first = stand_in.push_verification_log(12, VerificationStatus.FaceAndPin, new byte[] { 7, 7, 7 });
            // A log with no user and no photo reads back with user null and has_photo false.
            var second = stand_in.push_verification_log(null, VerificationStatus.Failed, null);
            Assert.True(notified.Wait(Wait));

            long start, end;
            device.get_verification_log_range(out start, out end);
            var logs = device.get_verification_logs(start, end);
            Assert.Equal(new[] { first, second }, logs.Select(l => l.id));
            Assert.Equal(new object[] { 12, VerificationStatus.FaceAndPin, true, null, VerificationStatus.Failed, false },
                         new object[] { logs[0].user, logs[0].status, logs[0].has_photo, logs[1].user, logs[1].status, logs[1].has_photo });

            Assert.Equal(new byte[] { 7, 7, 7 }, device.get_photo_log(first));
            device.delete_photo_log(first);
            // Once the photo is deleted, asking for it again throws NotFound.
            Assert.Equal(DeviceException.NotFound, code(() => device.get_photo_log(first)));

            device.delete_verification_logs(start, end);
            device.get_verification_log_range(out start, out end);
            Assert.Empty(device.get_verification_logs(start, end));
        }

        [Fact]
        public void SystemLogs () {
            var notified = new ManualResetEvent(false);
            // Read only after WaitOne succeeds, which is after the handler has stored the id.
            long notified_id = 0;
            device.on_system_log += id => { notified_id = id; notified.Set(); };
            device.add_user(new UserInfo { id = 9, name = "Léa" });
            Assert.True(notified.WaitOne(Wait));

            long start, end;
            device.get_system_log_range(out start, out end);
            var log = device.get_system_logs(start, end).Single();
            // param1 holds the added user's id, compared as the long 9L.
            Assert.Equal(new object[] { notified_id, SystemLogType.UserAdded, 9L }, new object[] { log.id, log.type, log.param1 });

            device.delete_system_logs(start, end);
            device.get_system_log_range(out start, out end);
            Assert.Empty(device.get_system_logs(start, end));
        }

        [Fact]
        public void Settings () {
            // With no master PIN set, the device reads null, and setting null clears a PIN that
            // was set.
            Assert.Null(device.get_master_pin());
            device.set_master_pin("9876");
            Assert.Equal("9876", device.get_master_pin());
            device.set_master_pin(null);
            Assert.Null(device.get_master_pin());

            device.set_allow_shutdown(true);
            Assert.True(stand_in.allow_shutdown);
            device.set_sync_period(FaceLockDevice.MaxSyncPeriod);
            Assert.Equal(FaceLockDevice.MaxSyncPeriod, device.get_sync_period());

            // 12.5 is the voltage FaceLockStandIn reports before the test changes it; a null
            // voltage must come through as null.
            Assert.Equal(12.5f, device.get_voltage());
            stand_in.voltage = null;
            Assert.Null(device.get_voltage());
        }

        [Fact]
        public void Events_EachKindArrives () {
            // Six signals for five kinds of event, because the power key is pushed twice and both
            // presses must arrive.
            var arrived = new CountdownEvent(6);
            byte[] face = null, card = null;
            string pin = null;
            device.on_capture_face += data => { face = data; arrived.Signal(); };
            device.on_capture_card += data => { card = data; arrived.Signal(); };
            device.on_capture_pin += data => { pin = data; arrived.Signal(); };
            device.on_pin_cancel += () => arrived.Signal();
            device.on_power_key += () => arrived.Signal();

            stand_in.push_face_capture(new byte[] { 1 });
            stand_in.push_card_capture(new byte[] { 2, 2 });
            stand_in.push_pin_capture("1234");
            stand_in.push_pin_cancel();
            stand_in.push_power_key();
            stand_in.push_power_key();
            Assert.True(arrived.Wait(Wait));
            Assert.Equal(new object[] { new byte[] { 1 }, new byte[] { 2, 2 }, "1234" }, new object[] { face, card, pin });
        }

        [Fact]
        public void Events_ProbeAndUnknownTypeAnswered_ThenStillArmed () {
            // FaceLockStandIn sends probe type 0 to the device, which must answer with an empty
            // status reply of type 2.
            var probe = stand_in.request(0);
            Assert.Equal(new object[] { 2u, 0L }, new object[] { probe.type, probe.reader.BaseStream.Length });

            var unknown = stand_in.request(0x38000|99);
            // An unknown request type is answered with a status carrying InvalidCommand instead of
            // being dropped.
            Assert.Equal(new object[] { 2u, DeviceException.InvalidCommand }, new object[] { unknown.type, unknown.reader.ReadInt32() });

            var arrived = new ManualResetEvent(false);
            device.on_pin_cancel += () => arrived.Set();
            stand_in.push_pin_cancel();
            // Events still arrive after both requests, so answering those requests did not stop
            // event delivery.
            Assert.True(arrived.WaitOne(Wait));
        }

        [Fact]
        public void Events_NothingDeliveredAfterDispose () {
            var arrived = new ManualResetEvent(false);
            device.on_power_key += () => arrived.Set();
            device.Dispose();
            stand_in.push_power_key();
            // The test can pass only by timing out, so it uses a short 500 ms wait.
            Assert.False(arrived.WaitOne(500));
        }

        [Fact]
        public void JobsAndMaintenance () {
            device.set_card_capture_mode(CaptureMode.Contiguous);
            var job = device.query_jobs().Single();
            // Contiguous card capture shows up as a running job whose name starts with "card
            // capture".
            Assert.StartsWith("card capture", job.name);
            device.stop_job(job.id);
            Assert.Empty(device.query_jobs());
            Assert.Equal(DeviceException.NotFound, code(() => device.stop_job(job.id)));

            var time = new DateTime(2030, 6, 1, 12, 0, 0);
            device.set_time(time);
            // Allows up to 5 s of clock progress between setting the time and reading it.
            Assert.InRange(device.get_time(), time, time.AddSeconds(5));

            device.add_user(new UserInfo { id = 1, name = "Ana" });
            device.clear_data();
            Assert.Empty(device.get_all_user_version());

            device.restart();
            long start, end;
            device.get_system_log_range(out start, out end);
            // The log must be exactly TurnOff then TurnOn, so the UserAdded entry from add_user
            // must also be gone after clear_data.
            Assert.Equal(new[] { SystemLogType.TurnOff, SystemLogType.TurnOn }, device.get_system_logs(start, end).Select(l => l.type).ToArray());

            device.shutdown();
            // After shutdown the connection closes, so the next request fails with IOException
            // rather than DeviceException.
            Assert.Throws<IOException>(() => device.ping());
        }
    }
}
