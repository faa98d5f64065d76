using System;
using System.ServiceModel.Channels;
using System.Text;
using System.IO;
using System.Configuration;

namespace ModuleComm.Commons.MessageEncryptor
{
    /// <summary>
    /// Custom message encryption factory which provides message-level,
    /// reversable encryption using TripleDES cryptographic
    /// provider via the EncryptorWrapper.
    /// </summary>
    public class MessageEncryptorFactory : MessageEncoderFactory
    {
        #region Private Members

        /// <summary>
        /// Message encoder from inner message encoder factory.
        /// </summary>
        private MessageEncoder encoder;

        #endregion

        /// <summary>
        /// Constructs our custom factory with a supplied inner message
        /// encoder whose produced messages will be then encrypted.
        /// </summary>
        /// <param name="messageEncoderFactory">Message encoder factory to recieve.</param>
        public MessageEncryptorFactory(MessageEncoderFactory messageEncoderFactory)
        {
            if (messageEncoderFactory == null)
                throw new ArgumentNullException("messageEncoderFactory",
                    "A valid message encoder factory must be passed to the MessageEncryptor");

            encoder = new MessageEncryptor(messageEncoderFactory.Encoder);
        }

        #region Encoder override

        /// <summary>
        /// The encoder that will be our MessageEncryptor.
        /// </summary>
        public override MessageEncoder Encoder
        {
            get { return encoder; }
        }

        /// <summary>
        /// The message version as specified by our MessageEncryptor.
        /// </summary>
        public override MessageVersion MessageVersion
        {
            get { return encoder.MessageVersion; }
        }

        #endregion

        /// <summary>
        /// Our custom encoder which simply encrypts the messages it produces
        /// and decrypts any messages as they are recieved. Leveraging the
        /// cryptographic capabilities of the EncryptorWrapper.
        /// </summary>
        public class MessageEncryptor : MessageEncoder
        {
            private EncryptorWrapper m_encryptor;

            #region Private Members

            private static string binaryContentType = "application/octet-stream";

            /// <summary>
            /// The actual encoder that produces the messages.
            /// </summary>
            MessageEncoder innerEncoder;

            #endregion

            /// <summary>
            /// Constructs our custom encoder with a supplied message encoder.
            /// </summary>
            /// <param name="messageEncoder"></param>
            public MessageEncryptor(MessageEncoder messageEncoder)
            {
                if (messageEncoder == null)
                    throw new ArgumentNullException("messageEncoder",
                        "A valid message encoder must be passed to the GZipEncoder");

                innerEncoder = messageEncoder;

                string key = ConfigurationManager.AppSettings["EncKey"]; 
                string iv = ConfigurationManager.AppSettings["EncIV"]; 
                
                m_encryptor = new EncryptorWrapper(key,iv);
            }

            #region Encoder Overrides

            /// <summary>
            /// Binary content type of the encrypted messages.
            /// </summary>
            public override string ContentType
            {
                get { return binaryContentType; }
            }

            /// <summary>
            /// Binary media type of the encrypted messages.
            /// </summary>
            public override string MediaType
            {
                get { return binaryContentType; }
            }

            /// <summary>
            /// Relies upon the wrapped encoders message version.
            /// </summary>
            public override MessageVersion MessageVersion
            {
                get { return innerEncoder.MessageVersion; }
            }

            /// <summary>
            /// Provides decryption of an incoming message.
            /// </summary>
            /// <param name="buffer">Encrypted incoming message byte array.</param>
            /// <param name="bufferManager">BufferManager for incoming message.</param>
            /// <param name="contentType">Type of encrypted message.</param>
            /// <returns></returns>
            public override Message ReadMessage(ArraySegment<byte> buffer, BufferManager bufferManager, string contentType)
            {
                Message readMessage = null;
                bufferManager.Clear();

                lock (this)
                {
                    // Decrypt the message and translate the buffer back to the
                    // original message.
                    //Note: Decryption no longer requires the message offset from
                    //the original message.
                    ArraySegment<byte> new_buffer = m_encryptor.DecryptBuffer(buffer, bufferManager);

                    readMessage = innerEncoder.ReadMessage(new_buffer,
                        bufferManager);
                }

                readMessage.Properties.Encoder = this;

                return readMessage;
            }

            /// <summary>
            /// Provides encryption of an outgoing message.
            /// </summary>
            /// <param name="message">Outgoing message to encrypt.</param>
            /// <param name="maxMessageSize">Maximum message size for encrypted message.</param>
            /// <param name="bufferManager">BufferManager for outgoing message.</param>
            /// <param name="messageOffset">Headers size of original message.</param>
            /// <returns></returns>
            public override ArraySegment<byte> WriteMessage(Message message, int maxMessageSize, BufferManager bufferManager, int messageOffset)
            {
                // To encrypt the message we will create a new buffer with
                // some extra space for the wrapped encrypted buffer.
                ArraySegment<byte> buffer;
                ArraySegment<byte> encryptedBuffer;

                lock (this)
                {
                    buffer = innerEncoder.WriteMessage(message,
                        maxMessageSize,
                    bufferManager, messageOffset);
                    encryptedBuffer = m_encryptor.EncryptBuffer(buffer, bufferManager, messageOffset);
                }

                // Return back a new segment for this buffer.
                return encryptedBuffer;
            }

            /// <summary>
            /// By-passes any streaming implementation.
            /// </summary>
            /// <param name="stream"></param>
            /// <param name="maxSizeOfHeaders"></param>
            /// <param name="contentType"></param>
            /// <returns></returns>
            public override Message ReadMessage(Stream stream, int maxSizeOfHeaders, string contentType)
            {
                //Note: This method is added because baseclass is an abstract method
                //but we aren't going to use streamed communications.
                throw new NotSupportedException("Encryption is not yet supported for streamed communications");
            }

            /// <summary>
            /// By-passes any streaming implementation.
            /// </summary>
            /// <param name="message"></param>
            /// <param name="stream"></param>
            public override void WriteMessage(Message message, Stream stream)
            {
                //Note: This method is added because baseclass is an abstract method
                //but we aren't going to use streamed communications.
                throw new NotSupportedException("Encryption is not yet supported for streamed communications");
            }

            #endregion
        }
    }
}
