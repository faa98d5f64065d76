using System;
using System.ServiceModel.Channels;
using System.Text;
using System.Security.Cryptography;
using System.IO;

namespace ModuleComm.Commons.MessageEncryptor
{
    /// <summary>
    /// Util class which provides TripleDES encryption routines.
    /// </summary>
    internal class EncryptorWrapper
    {
        #region Private Members

        /// <summary>
        /// Cryptographic interface to encrypt messages.
        /// </summary>
        ICryptoTransform encryptor;

        /// <summary>
        /// Cryptographic interface to decrypt the message.
        /// </summary>
        ICryptoTransform decryptor;

        /// <summary>
        /// Cryptographic provider to satisfy our crypto needs.
        /// </summary>
        TripleDESCryptoServiceProvider tripleDESProvider = new TripleDESCryptoServiceProvider();

        #endregion

        /// <summary>
        /// Constructor which sets our private cryptographic members to their
        /// values. Key and IV are used in both the creation of either the
        /// encrypting or decrypting interface.
        /// </summary>
        /// <param name="key">Crypotgraphic key.</param>
        /// <param name="iv">Cryptographic initialization vector. (8 bytes)</param>
        public EncryptorWrapper(string key, string iv)
        {
            ASCIIEncoding encoding = new ASCIIEncoding();
            byte[] bytes = encoding.GetBytes(key);
            byte[] ivs = encoding.GetBytes(iv);

            tripleDESProvider.IV = ivs;
            tripleDESProvider.Key = bytes;

            encryptor = tripleDESProvider.CreateEncryptor();
            decryptor = tripleDESProvider.CreateDecryptor();
        }

        /// <summary>
        /// Writes the message data out to an encrypted buffer.
        /// </summary>
        /// <param name="buffer">Message written to a byte array.</param>
        /// <param name="bufferManager">BufferManager for the supplied message.</param>
        /// <param name="messageOffset">Offset for the headers of the message.</param>
        /// <returns>Encrypted message.</returns>
        public ArraySegment<byte> EncryptBuffer(ArraySegment<byte> buffer, BufferManager bufferManager, int messageOffset)
        {
            MemoryStream dataStream = new MemoryStream();

            //Write the headers out before we start our encryption
            //Otherwise our headers will be encrypted as well.
            dataStream.Write(buffer.Array, 0, messageOffset);

            using (CryptoStream cryptoStream = new CryptoStream(dataStream, tripleDESProvider.CreateEncryptor(), CryptoStreamMode.Write))
            {
                //Write encrypted data to stream.
                cryptoStream.Write(buffer.Array, messageOffset, buffer.Count);
            }

            //Must be done outside of the actual cryptoStream declaration because we need the eventual
            //padding/lengths to be written to the underlying stream.
            byte[] encrypted = dataStream.ToArray();

            //Return back our new ArraySegment
            byte[] bufferedData = bufferManager.TakeBuffer(encrypted.Length);

            //Must clear the buffer
            Array.Clear(bufferedData, 0, bufferedData.Length);

            //Copy our encrypted byte[] to the array Segment.
            Array.Copy(encrypted, 0, bufferedData, 0, encrypted.Length);

            //We need to clean out the actual bufferedData in bufferManager
            //before we pass it on (otherwise it will be out of alignment with our new buffer)
            bufferManager.ReturnBuffer(buffer.Array);

            //Return the array segment with the properly calculated encrypted buffer length
            ArraySegment<byte> encryptedData = new ArraySegment<byte>
                (bufferedData, messageOffset, encrypted.Length - (messageOffset));

            //return new ArraySegment with right size
            return encryptedData;
        }


        /// <summary>
        /// Decrypts the byte array through the use of a managed memory stream,
        /// then writes it back out to a new byte[] buffer behind the unencrypted headers.
        /// </summary>
        /// <param name="buffer">Encrypted incoming message.</param>
        /// <param name="bufferManager">BufferManager for incoming message.</param>
        /// <returns>Decrypted message as an ArraySegment.</returns>
        public ArraySegment<byte> DecryptBuffer(ArraySegment<byte> buffer, BufferManager bufferManager)
        {
            //To decrypt we need a stream to access our cryptography provider based on the
            //original encrypted buffer
            MemoryStream cryptoData = new MemoryStream(buffer.Array, buffer.Offset, buffer.Count);
            MemoryStream decryptedData = new MemoryStream();

            int outBytes = 0;
            int bufferSize = 4096;

            //Must clear the buffer 
            byte[] tempBuffer = bufferManager.TakeBuffer(bufferSize);
            Array.Clear(tempBuffer, 0, tempBuffer.Length);

            //Decrypt the incoming data appropriately
            using (CryptoStream cryptoStream = new CryptoStream(cryptoData, tripleDESProvider.CreateDecryptor(), CryptoStreamMode.Read))
            {
                int readBytes;
                while (true)
                {
                    //Read into a temp buffer, then write it out into the stream
                    readBytes = cryptoStream.Read(tempBuffer, 0, bufferSize);
                    if (readBytes == 0)
                        break;
                    decryptedData.Write(tempBuffer, 0, readBytes);
                    outBytes += readBytes;
                }
            }

            bufferManager.ReturnBuffer(tempBuffer);

            //Get back the decrypted buffer
            byte[] unCryptoBuffer = decryptedData.ToArray();

            //Must clear the buffer
            byte[] deCryptoData = bufferManager.TakeBuffer(unCryptoBuffer.Length + buffer.Offset);
            Array.Clear(deCryptoData, 0, deCryptoData.Length);

            //We need to copy the headers back to the buffer first because they were
            //not originally encrypted.
            Array.Copy(buffer.Array, 0, deCryptoData, 0, buffer.Offset);
            Array.Copy(unCryptoBuffer, 0, deCryptoData, buffer.Offset, unCryptoBuffer.Length);

            //New ArraySegment for Decrypted Data
            ArraySegment<byte> deCryptoSegment = new ArraySegment<byte>(deCryptoData, buffer.Offset, unCryptoBuffer.Length);

            //We need to clean out the actual encrypted data in bufferManager
            //before we pass it on (otherwise it will be out of allignment with our new buffer)
            bufferManager.ReturnBuffer(buffer.Array);
            bufferManager.Clear();

            return deCryptoSegment;
        }
    }
}
