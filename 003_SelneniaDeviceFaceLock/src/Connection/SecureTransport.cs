using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Threading;

namespace Selnenia.Device.Connection
{
    /// <summary>
    /// Receives one transaction that the other side opened, with its first message. A null
    /// transaction and message mean that the connection has closed.
    /// </summary>
    public delegate void AcceptTransactionCallback (SecureTransport transport, SecureTransaction transaction, MessageParser message);

    /// <summary>
    /// Carries framed messages over a TCP connection, either side alike. A frame is a 32-bit
    /// length and then an AES-CBC block under the shared key: a fresh 16-byte IV and the cipher
    /// text of the transaction id (32 bits), a byte that is 1 when the sender opened the
    /// transaction, the message type (32 bits) and the payload. Several transactions run at once.
    /// </summary>
    public class SecureTransport : IDisposable
    {
        private readonly TcpClient client_;
        private readonly Stream stream_;
        private readonly byte[] key_;
        private readonly object lock_ = new object();
        private readonly Dictionary<uint, SecureTransaction> open_ = new Dictionary<uint, SecureTransaction>();
        private readonly Queue<KeyValuePair<SecureTransaction, MessageParser>> accepted_ =
            new Queue<KeyValuePair<SecureTransaction, MessageParser>>();
        private AcceptTransactionCallback accept_;
        private uint last_id_;
        private volatile bool closed_;
        private volatile bool disposed_;

        public SecureTransport (TcpClient client, byte[] key) {
            client_ = client;
            stream_ = client.GetStream();
            key_ = key;
        }

        /// <summary>
        /// Starts reading frames from the connection.
        /// </summary>
        public void start () {
            new Thread(receive_frames) { IsBackground = true }.Start();
        }

        /// <summary>
        /// Hands the next transaction that the other side opens to callback, once, on a pool
        /// thread; a transaction that came before is handed at once.
        /// </summary>
        public void begin_accept_transaction (AcceptTransactionCallback callback) {
            lock (lock_) {
                if (accepted_.Count > 0) {
                    var next = accepted_.Dequeue();
                    dispatch(callback, next.Key, next.Value);
                } else if (closed_) {
                    dispatch(callback, null, null);
                } else accept_ = callback;
            }
        }

        /// <summary>
        /// Opens a transaction of this side, whose replies its receive returns.
        /// </summary>
        public SecureTransaction begin_transaction () {
            lock (lock_) {
                if (closed_)
                    throw new IOException("the connection is closed");
                var transaction = new SecureTransaction(this, ++last_id_, true);
                open_.Add(transaction.id, transaction);
                return transaction;
            }
        }

        internal void end_transaction (SecureTransaction transaction) {
            lock (lock_) open_.Remove(transaction.id);
        }

        internal void send (uint id, bool opened_here, MessageBuilder message) {
            var plain = new MemoryStream();
            var writer = new BinaryWriter(plain);
            writer.Write(id);
            writer.Write(opened_here);
            writer.Write(message.type);
            writer.Write(message.payload);

            byte[] iv, cipher;
            using (var aes = Aes.Create()) {
                aes.Key = key_;
                iv = aes.IV;
                using (var encryptor = aes.CreateEncryptor())
                    cipher = encryptor.TransformFinalBlock(plain.GetBuffer(), 0, (int) plain.Length);
            }
            var frame = new byte[4 + iv.Length + cipher.Length];
            BitConverter.GetBytes(iv.Length + cipher.Length).CopyTo(frame, 0);
            iv.CopyTo(frame, 4);
            cipher.CopyTo(frame, 4 + iv.Length);
            lock (stream_) {
                if (closed_)
                    throw new IOException("the connection is closed");
                stream_.Write(frame, 0, frame.Length);
            }
        }

        void receive_frames () {
            try {
                var reader = new BinaryReader(stream_);
                while (true) {
                    int length = reader.ReadInt32();
                    var frame = reader.ReadBytes(length);
                    if (frame.Length < length)
                        break;

                    byte[] plain;
                    using (var aes = Aes.Create()) {
                        aes.Key = key_;
                        var iv = new byte[16];
                        Array.Copy(frame, iv, iv.Length);
                        aes.IV = iv;
                        using (var decryptor = aes.CreateDecryptor())
                            plain = decryptor.TransformFinalBlock(frame, iv.Length, length - iv.Length);
                    }
                    var fields = new BinaryReader(new MemoryStream(plain));
                    var id = fields.ReadUInt32();
                    var from_opener = fields.ReadBoolean();
                    var message = new MessageParser(fields.ReadUInt32(), fields.ReadBytes(plain.Length - 9));
                    if (from_opener)
                        accept(new SecureTransaction(this, id, false), message);
                    else lock (lock_) {
                        SecureTransaction transaction;
                        if (open_.TryGetValue(id, out transaction))
                            transaction.deliver(message);
                    }
                }
            } catch (Exception) {
                // a closed or broken connection, or a frame not made under the shared key
            }
            close();
        }

        void accept (SecureTransaction transaction, MessageParser message) {
            lock (lock_) {
                if (accept_ == null) {
                    accepted_.Enqueue(new KeyValuePair<SecureTransaction, MessageParser>(transaction, message));
                    return;
                }
                dispatch(accept_, transaction, message);
                accept_ = null;
            }
        }

        void close () {
            lock (stream_) {
                closed_ = true;
                client_.Close();
            }
            lock (lock_) {
                foreach (var transaction in open_.Values)
                    transaction.fail();
                open_.Clear();
                if (accept_ != null)
                    dispatch(accept_, null, null);
                accept_ = null;
            }
        }

        void dispatch (AcceptTransactionCallback callback, SecureTransaction transaction, MessageParser message) {
            ThreadPool.QueueUserWorkItem(state => {
                if (!disposed_)
                    callback(this, transaction, message);
            });
        }

        /// <summary>
        /// Closes the connection; no callback fires after this.
        /// </summary>
        public void Dispose () {
            disposed_ = true;
            client_.Close();
        }
    }
}
