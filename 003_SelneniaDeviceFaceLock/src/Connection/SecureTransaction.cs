using System;
using System.Collections.Concurrent;
using System.IO;

namespace Selnenia.Device.Connection
{
    /// <summary>
    /// One exchange over a SecureTransport. Its frames carry its id, and whether they come from
    /// the side that opened it, so that each side's replies find the transaction they belong to.
    /// </summary>
    public class SecureTransaction : IDisposable
    {
        // How long receive waits for the other side's reply.
        private const int ReplyTimeout = 30000;

        private readonly SecureTransport transport_;
        private readonly bool opened_here_;
        private readonly BlockingCollection<MessageParser> replies_ = new BlockingCollection<MessageParser>();

        internal SecureTransaction (SecureTransport transport, uint id, bool opened_here) {
            transport_ = transport;
            this.id = id;
            opened_here_ = opened_here;
        }

        internal uint id { get; private set; }

        public void send (MessageBuilder message) {
            transport_.send(id, opened_here_, message);
        }

        /// <summary>
        /// Waits for the next reply of the other side; throws IOException when the connection
        /// closes or no reply comes in time.
        /// </summary>
        public MessageParser receive () {
            MessageParser message;
            if (!replies_.TryTake(out message, ReplyTimeout))
                throw new IOException("no reply from the other side");
            return message;
        }

        internal void deliver (MessageParser message) { replies_.Add(message); }

        internal void fail () { replies_.CompleteAdding(); }

        public void Dispose () {
            if (opened_here_)
                transport_.end_transaction(this);
        }
    }
}
