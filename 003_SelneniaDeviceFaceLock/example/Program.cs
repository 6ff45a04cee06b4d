/*
 * Runs a local FaceLockStandIn on the loopback address and drives a FaceLockDevice against it over
 * a SecureTransport that shares a freshly generated key. Event handlers set wait handles, so the
 * main thread can block until the device pushes a system log or a captured PIN. The steps go
 * through user and face records, passing each returned version into the next change. They then
 * read the system and verification logs, change a few settings and wait for a pushed PIN before
 * both ends are disposed, the device first.
 */
using System;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Threading;
using Selnenia.Device.Connection;
using StandIns.FaceLock;

namespace Selnenia.Device.FaceLock.Example
{
    /// <summary>
    /// Starts the stand-in device on 127.0.0.1, connects to it and runs the device's jobs.
    /// </summary>
    static class Program
    {
        static void Main () {
            // Thirty-two bytes make an AES-256 key. FaceLockStandIn gets the same array, because a
            // frame encrypted under any other key fails to decrypt and ends the connection.
            var key = new byte[32];
            using (var random = RandomNumberGenerator.Create())
                random.GetBytes(key);

            using (var stand_in = new FaceLockStandIn(key)) {
                stand_in.start();
                using (var device = new FaceLockDevice(new SecureTransport(new TcpClient("127.0.0.1", stand_in.port), key))) {
                    var system_log = new AutoResetEvent(false);
                    device.on_system_log += id => { Console.WriteLine("event: system log {0}", id); system_log.Set(); };
                    var pin = new ManualResetEvent(false);
                    device.on_capture_pin += data => { Console.WriteLine("event: PIN captured: {0}", data); pin.Set(); };
                    device.start();

                    var version = device.get_version();
                    Console.WriteLine("device: {0} {1}, room {2}", version.device_type, version.firmware, device.get_room_id());

                    var user = new UserInfo { id = 7, name = "Ana Souza", card_id = 123456, pin = "1234",
                                              valid_from = new DateTime(2026, 1, 1) };
                    // add_user returns the record's new version. Storing it in user lets the later
                    // modify_user and delete_user pass the device's version check.
                    user.version = device.add_user(user);
                    // Waits at most 5 s for the system log that adding a user raises. The result
                    // is ignored, so a late event only delays the run.
                    system_log.WaitOne(5000);
                    user = device.get_user(7);
                    Console.WriteLine("user {0}: {1}, card {2}, PIN {3}, valid from {4:d}, version {5}",
                                      user.id, user.name, user.card_id, user.pin, user.valid_from, user.version);
                    user.name = "Ana S. Souza";
                    // The new version must replace the old one, or delete_user further down would
                    // carry a stale version.
                    user.version = device.modify_user(user);
                    Console.WriteLine("modified: {0}, version {1}", device.get_user(7).name, user.version);

                    var face = new FaceData { id = 7, data = new byte[] { 1, 2, 3, 4 } };
                    face.version = device.add_face(face);
                    face.data = new byte[] { 5, 6, 7 };
                    face.version = device.modify_face(face);
                    Console.WriteLine("face 7: {0} bytes, version {1}", device.get_face(7).data.Length, face.version);
                    device.delete_face(face);
                    device.delete_user(user);
                    // Both print True once the deletes succeed, because get_user and get_face
                    // return null for a missing id.
                    Console.WriteLine("deleted: user {0}, face {1}", device.get_user(7) == null, device.get_face(7) == null);

                    long start, end;
                    device.get_system_log_range(out start, out end);
                    foreach (var log in device.get_system_logs(start, end))
                        Console.WriteLine("system log {0}: {1} {2} at {3}", log.id, log.type, log.param1, log.time);
                    stand_in.push_verification_log(7, VerificationStatus.Face, new byte[] { 9, 9 });
                    device.get_verification_log_range(out start, out end);
                    foreach (var log in device.get_verification_logs(start, end))
                        Console.WriteLine("verification log {0}: user {1}, {2}, photo of {3} bytes",
                                          log.id, log.user, log.status, device.get_photo_log(log.id).Length);

                    device.set_sync_period(300);
                    Console.WriteLine("master PIN {0}, sync period {1} s, voltage {2} V, time {3}",
                                      device.get_master_pin() ?? "(none)", device.get_sync_period(), device.get_voltage(), device.get_time());

                    stand_in.push_pin_capture("4321");
                    pin.WaitOne(5000);
                }
            }
        }
    }
}
