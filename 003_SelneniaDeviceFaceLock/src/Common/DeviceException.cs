using System;

namespace Selnenia.Device.Common
{
    /// <summary>
    /// An error the device answered with: a status message (type 2) carrying the 32-bit code, or a
    /// reply of another type than the one expected.
    /// </summary>
    public class DeviceException : Exception
    {
        public const int InvalidCommand = 1;
        public const int NotFound = 2;
        public const int VersionMismatch = 3;
        public const int UnexpectedResponse = 4;

        public int code { get; private set; }

        public DeviceException (int code) : base("device error " + code) {
            this.code = code;
        }
    }
}
