using System.IO;

namespace Selnenia.Device.Connection
{
    /// <summary>
    /// An incoming message: its type and a reader over its payload.
    /// </summary>
    public class MessageParser
    {
        internal MessageParser (uint type, byte[] payload) {
            this.type = type;
            reader = new BinaryReader(new MemoryStream(payload));
        }

        public uint type { get; private set; }
        public BinaryReader reader { get; private set; }
    }
}
