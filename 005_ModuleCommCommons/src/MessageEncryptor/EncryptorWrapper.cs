using System;
using System.Security.Cryptography;
using System.Text;
using System.ServiceModel.Channels;
using System.IO;

namespace ModuleComm.Commons.MessageEncryptor
{
    /// <summary>
    /// 
    /// </summary>
    class EncryptorWrapper
    {
        /// <summary>
        /// 
        /// </summary>
        private ICryptoTransform encryptor;

        /// <summary>
        /// 
        /// </summary>
        private ICryptoTransform decryptor;

        /// <summary>
        /// 
        /// </summary>
        private TripleDESCryptoServiceProvider tripleDESProvider = new TripleDESCryptoServiceProvider();

        /// <summary>
        /// 
        /// </summary>
        /// <param name="key"></param>
        /// <param name="iv"></param>
        public EncryptorWrapper(string key, string iv)
        {
            ASCIIEncoding ascii = new ASCIIEncoding();
            byte[] keyArray = ascii.GetBytes(key);
            byte[] ivArray = ascii.GetBytes(iv);
            tripleDESProvider.IV = ivArray;
            tripleDESProvider.Key = keyArray;
            encryptor = tripleDESProvider.CreateEncryptor();
            decryptor = tripleDESProvider.CreateDecryptor();
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="buffer"></param>
        /// <param name="bufferManager"></param>
        /// <param name="messageOffset"></param>
        /// <returns></returns>
        public ArraySegment<byte> EncryptBuffer(ArraySegment<byte> buffer, BufferManager bufferManager, int messageOffset)
        {
            MemoryStream memoryStream = new MemoryStream();

            // Write the envelope before the message buffer, so the client 
            // doesn't need to decrypt the envelope
            memoryStream.Write(buffer.Array, 0, messageOffset);

            using (CryptoStream cryptoStream = new CryptoStream(memoryStream, tripleDESProvider.CreateEncryptor(), CryptoStreamMode.Write))
            {
                cryptoStream.Write(buffer.Array, messageOffset, buffer.Count);
            }
            byte[] encryptedBytes = memoryStream.ToArray();
            byte[] encryptedBuffer = bufferManager.TakeBuffer(encryptedBytes.Length);

            Array.Clear(encryptedBuffer, 0, encryptedBuffer.Length);
            Array.Copy(encryptedBytes, 0, encryptedBuffer, 0, encryptedBytes.Length);
            bufferManager.ReturnBuffer(buffer.Array);

            ArraySegment<byte> completeEncryptedBuffer = new ArraySegment<byte>(encryptedBuffer, messageOffset, encryptedBytes.Length - messageOffset);
            return completeEncryptedBuffer;

        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="buffer"></param>
        /// <param name="bufferManager"></param>
        /// <returns></returns>
        public ArraySegment<byte> DecryptBuffer(ArraySegment<byte> buffer, BufferManager bufferManager)
        {
            MemoryStream sourceBuffer = new MemoryStream(buffer.Array, buffer.Offset, buffer.Count);

            MemoryStream decryptedMemoryStream = new MemoryStream();
            int length = 0;
            int bufferSize = 4096;
            byte[] outputBuffer = bufferManager.TakeBuffer(bufferSize);
            Array.Clear(outputBuffer, 0, outputBuffer.Length);
            using (CryptoStream cryptoStream = new CryptoStream(sourceBuffer, tripleDESProvider.CreateDecryptor(), CryptoStreamMode.Read))
            {
                while (true)
                {
                    int count = cryptoStream.Read(outputBuffer, 0, bufferSize);
                    if (count == 0)
                        break;
                    decryptedMemoryStream.Write(outputBuffer, 0, count);
                    length += count;
                }
            }

            bufferManager.ReturnBuffer(outputBuffer);

            byte[] decryptedBytes = decryptedMemoryStream.ToArray();
            byte[] decryptedBuffer = bufferManager.TakeBuffer(decryptedBytes.Length + buffer.Offset);
            Array.Clear(decryptedBuffer, 0, decryptedBuffer.Length);

            // We are assuming that the encryption envelope is before the Message buffer
            // Allocate a completed Message buffer, and copy the envelope into it
            Array.Copy(buffer.Array, 0, decryptedBuffer, 0, buffer.Offset);

            // Copy the decrypted message buffer into the completed Message buffer
            Array.Copy(decryptedBytes, 0, decryptedBuffer, buffer.Offset, decryptedBytes.Length);


            // The new buffer is of the decrypted Message, and the offset is still the
            // starting point of the goods
            ArraySegment<byte> completeDecryptedBuffer = new ArraySegment<byte>(decryptedBuffer, buffer.Offset, decryptedBytes.Length);

            // Release the inputted buffer (the encrypted message and encrption envelope)
            bufferManager.ReturnBuffer(buffer.Array);

            // Release the additional crypto buffers
            bufferManager.Clear();


            return completeDecryptedBuffer;

        }
    }

    /// <summary>
    /// 
    /// </summary>

    public sealed class MessageEncryptorBindingElement : MessageEncodingBindingElement
    {

        private MessageEncodingBindingElement _innerBindingElement;

        /// <summary>
        /// 
        /// </summary>
        public MessageEncryptorBindingElement()
            : this(new TextMessageEncodingBindingElement())
        {
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="innerBindingElement"></param>
        public MessageEncryptorBindingElement(MessageEncodingBindingElement innerBindingElement)
        {
            _innerBindingElement = innerBindingElement;
            TextMessageEncodingBindingElement textBindingElement = _innerBindingElement as TextMessageEncodingBindingElement;
            if (textBindingElement != null)
                textBindingElement.ReaderQuotas.MaxStringContentLength = Int32.MaxValue;
        }

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public override MessageEncoderFactory CreateMessageEncoderFactory()
        {
            return new MessageEncryptorFactory(_innerBindingElement.CreateMessageEncoderFactory());
        }

        /// <summary>
        /// 
        /// </summary>
        public override MessageVersion MessageVersion
        {
            get
            {
                return _innerBindingElement.MessageVersion;
            }
            set
            {
                _innerBindingElement.MessageVersion = value;
            }
        }

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public override BindingElement Clone()
        {
            return new MessageEncryptorBindingElement(_innerBindingElement);
        }

        /// <summary>
        /// 
        /// </summary>
        /// <typeparam name="TChannel"></typeparam>
        /// <param name="context"></param>
        /// <returns></returns>
        public override IChannelFactory<TChannel> BuildChannelFactory<TChannel>(BindingContext context)
        {
            context.BindingParameters.Add(this);
            return base.BuildChannelFactory<TChannel>(context);
        }

        /// <summary>
        /// 
        /// </summary>
        /// <typeparam name="TChannel"></typeparam>
        /// <param name="context"></param>
        /// <returns></returns>
        public override IChannelListener<TChannel> BuildChannelListener<TChannel>(BindingContext context)
        {
            context.BindingParameters.Add(this);
            return base.BuildChannelListener<TChannel>(context);
        }
    }
}
