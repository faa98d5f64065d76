/*
 * Builds a WCF message encoder that wraps another encoder and TripleDES-encrypts the body of every
 * buffered message. MessageEncryptorFactory creates one MessageEncryptor around the inner
 * factory's encoder and returns that single instance for every request. On write, the inner
 * encoder serializes first and the result is then encrypted. On read, the bytes are decrypted
 * first and then handed to the inner encoder. Streamed transfer is rejected outright.
 */
using System;
using System.Text;
using System.ServiceModel.Channels;

namespace ModuleComm.Commons.MessageEncryptor
{
    /// <summary>
    /// 
    /// </summary>
    public class MessageEncryptorFactory : MessageEncoderFactory
    {
        private MessageEncoder encoder;

        /// <summary>
        /// 
        /// </summary>
        /// <param name="messageEncoderFactory"></param>
        public MessageEncryptorFactory(MessageEncoderFactory messageEncoderFactory)
        {
            if (messageEncoderFactory == null)
                throw new ArgumentNullException("messageEncoderFactory", "A valid message encoder factory must be passed to the MessageEncryptor");

            // The wrapper is created once here, so the key and IV are read from app settings only
            // once for each factory.
            this.encoder = new MessageEncryptor(messageEncoderFactory.Encoder);
        }

        /// <summary>
        /// 
        /// </summary>
        public override MessageEncoder Encoder
        {
            get
            {
                return this.encoder;
            }
        }

        /// <summary>
        /// 
        /// </summary>
        public override MessageVersion MessageVersion
        {
            get
            {
                // Forwards through the wrapper, which in turn reports the inner encoder's version.
                return this.encoder.MessageVersion;
            }
        }


        /// <summary>
        /// 
        /// </summary>
        public class MessageEncryptor : MessageEncoder
        {
            EncryptorWrapper m_encryptor;
            private MessageEncoder innerEncoder;
            /// <summary>
            /// Every encrypted message is advertised as opaque binary, whatever content type the
            /// inner encoder uses.
            /// </summary>
            private static string binaryContentType = "application/octet-stream";

            /// <summary>
            /// 
            /// </summary>
            /// <param name="messageEncoder"></param>
            public MessageEncryptor(MessageEncoder messageEncoder)
            {
                if (messageEncoder == null)
                    throw new ArgumentNullException("messageEncoder", "A valid message encoder must be passed to the GZipEncoder");
                this.innerEncoder = messageEncoder;
                // EncryptorWrapper turns each setting into bytes with ASCII, one byte per
                // character, so TripleDES needs an IV of 8 characters and a key of 16 or 24
                // characters; other lengths make the provider throw when the key or IV is set.
                string key = System.Configuration.ConfigurationManager.AppSettings["EncKey"];
                string iv = System.Configuration.ConfigurationManager.AppSettings["EncIV"];
                m_encryptor = new EncryptorWrapper(key, iv);
            }

            /// <summary>
            /// 
            /// </summary>
            public override string ContentType
            {
                get
                {
                    return binaryContentType;
                }
            }

            /// <summary>
            /// 
            /// </summary>
            public override string MediaType
            {
                get
                {
                    return binaryContentType;
                }
            }

            /// <summary>
            /// 
            /// </summary>
            public override MessageVersion MessageVersion
            {
                get
                {
                    return this.innerEncoder.MessageVersion;
                }
            }

            /// <summary>
            /// 
            /// </summary>
            /// <param name="buffer"></param>
            /// <param name="bufferManager"></param>
            /// <param name="contentType"></param>
            /// <returns></returns>
            public override Message ReadMessage(ArraySegment<byte> buffer, BufferManager bufferManager, string contentType)
            {

                Message message = null;
                // The buffer manager is cleared before decryption starts, and DecryptBuffer clears
                // it again after it returns the incoming array.
                bufferManager.Clear();

                ArraySegment<byte> decryptedBuffer;
                // Locks on this encoder instance, so reads and writes through the shared wrapper
                // run one at a time.
                lock (this)
                {
                    // DecryptBuffer keeps the first buffer.Offset bytes unchanged, decrypts
                    // everything after them and returns a segment at that same offset, so the
                    // inner encoder receives the layout it expects.
                    decryptedBuffer = m_encryptor.DecryptBuffer(buffer, bufferManager);
                    message = this.innerEncoder.ReadMessage(decryptedBuffer, bufferManager);
                }

                // Marks this wrapper as the message's encoder, so later processing sees the
                // encrypting encoder rather than the inner one.
                message.Properties.Encoder = this;
                return message;
            }



            /// <summary>
            /// 
            /// </summary>
            /// <param name="message"></param>
            /// <param name="maxMessageSize"></param>
            /// <param name="bufferManager"></param>
            /// <param name="messageOffset"></param>
            /// <returns></returns>
            public override ArraySegment<byte> WriteMessage(Message message, int maxMessageSize, BufferManager bufferManager, int messageOffset)
            {
                lock(this)
                {
                    // The inner encoder writes plaintext after messageOffset reserved bytes, and
                    // EncryptBuffer copies those bytes unencrypted before encrypting the rest.
                    // With the provider's default PKCS7 padding, a 100-byte body becomes 104 bytes
                    // because the output is rounded up to the 8-byte block size. The inner buffer
                    // goes back to bufferManager.
                    ArraySegment<byte> buffer = this.innerEncoder.WriteMessage(message, maxMessageSize, bufferManager, messageOffset);
                    ArraySegment<byte> encryptedBuffer = m_encryptor.EncryptBuffer(buffer, bufferManager, messageOffset);
                    return encryptedBuffer;
                }

            }

            /// <summary>
            /// 
            /// </summary>
            /// <param name="stream"></param>
            /// <param name="maxSizeOfHeaders"></param>
            /// <param name="contentType"></param>
            /// <returns></returns>
            public override Message ReadMessage(System.IO.Stream stream, int maxSizeOfHeaders, string contentType)
            {
                // Only buffered transfer mode can use this encoder, because both stream overloads
                // throw NotSupportedException.
                throw new NotSupportedException("Encryption is not yet supported for streamed communications");
            }

            /// <summary>
            /// 
            /// </summary>
            /// <param name="message"></param>
            /// <param name="stream"></param>
            public override void WriteMessage(Message message, System.IO.Stream stream)
            {
                throw new NotSupportedException("Encryption is not yet supported for streamed communications");
            }
        }
    }
}
