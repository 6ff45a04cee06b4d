/*
 * Reads and writes the length-prefixed strings, byte blocks and 32-bit times that device payloads
 * share; every string and block uses the same count-then-bytes form.
 */
using System;
using System.IO;
using System.Text;

namespace Selnenia.Device.Util
{
    /// <summary>
    /// Wire forms shared by the device messages: strings and binary as a 32-bit byte count and the
    /// bytes (null is written as empty), times as 32-bit seconds since 1970-01-01.
    /// </summary>
    public static class SerializeUtil
    {
        private static readonly DateTime Epoch = new DateTime(1970, 1, 1);

        public static string sm_read_utf16 (BinaryReader reader) {
            return Encoding.Unicode.GetString(sm_read_binary(reader));
        }

        public static void sm_write_utf16 (BinaryWriter writer, string value) {
            sm_write_binary(writer, Encoding.Unicode.GetBytes(value ?? ""));
        }

        public static string sm_read_utf8 (BinaryReader reader) {
            return Encoding.UTF8.GetString(sm_read_binary(reader));
        }

        public static void sm_write_utf8 (BinaryWriter writer, string value) {
            sm_write_binary(writer, Encoding.UTF8.GetBytes(value ?? ""));
        }

        /// <summary>
        /// A count larger than what remains throws EndOfStreamException instead of returning a
        /// shortened array, and a negative count makes ReadBytes throw.
        /// </summary>
        public static byte[] sm_read_binary (BinaryReader reader) {
            int length = reader.ReadInt32();
            var data = reader.ReadBytes(length);
            if (data.Length < length)
                throw new EndOfStreamException();
            return data;
        }

        public static void sm_write_binary (BinaryWriter writer, byte[] data) {
            data = data ?? new byte[0];
            writer.Write(data.Length);
            writer.Write(data);
        }

        public static DateTime sm_read_time32 (BinaryReader reader) {
            // For example, 86400 maps to exactly one day after Epoch. The unsigned count cannot
            // express times before Epoch.
            return Epoch.AddSeconds(reader.ReadUInt32());
        }

        public static void sm_write_time32 (BinaryWriter writer, DateTime time) {
            // The cast drops fractional seconds, so a time 90.7 s after Epoch is written as 90.
            writer.Write((uint) (time - Epoch).TotalSeconds);
        }
    }
}
