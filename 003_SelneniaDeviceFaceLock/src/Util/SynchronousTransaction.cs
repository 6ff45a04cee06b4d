using System.IO;
using Selnenia.Device.Common;
using Selnenia.Device.Connection;

namespace Selnenia.Device.Util
{
    /// <summary>
    /// Runs one request and waits for its reply.
    /// </summary>
    public class SynchronousTransaction
    {
        /// <summary>
        /// The status reply: empty when all is well, else the device's 32-bit error code.
        /// </summary>
        protected const uint StatusResponse = 2;

        /// <summary>
        /// Sends request and returns the reply of response_type; a status reply with an error
        /// code, or a reply of another type, throws DeviceException.
        /// </summary>
        public MessageParser communicate (SecureTransport transport, MessageBuilder request, uint response_type) {
            using (var transaction = transport.begin_transaction()) {
                transaction.send(request);
                var response = transaction.receive();
                if (response.type == StatusResponse && response.reader.BaseStream.Length >= 4)
                    throw new DeviceException(response.reader.ReadInt32());
                if (response.type != response_type)
                    throw new DeviceException(DeviceException.UnexpectedResponse);
                return response;
            }
        }
    }
}
