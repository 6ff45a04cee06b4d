using System.IO;

namespace Selnenia.Device.Connection
{
    /// <summary>
    /// An outgoing message: its type and a writer over its payload.
    /// </summary>
    public class MessageBuilder
    {
        private readonly MemoryStream payload_ = new MemoryStream();

        public MessageBuilder () {
            writer = new BinaryWriter(payload_);
        }

        public uint type { get; set; }
        public BinaryWriter writer { get; private set; }

        internal byte[] payload {
            get {
                writer.Flush();
                return payload_.ToArray();
            }
        }
    }
}
