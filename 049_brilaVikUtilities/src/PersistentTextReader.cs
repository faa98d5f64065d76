using System;
using System.IO;
using System.Security.Cryptography;

namespace brilaVik.Utilities
{
    /// <summary>
    /// Read a persistent text file. Where the user should provide him last known position and hash of the file.
    /// In this way, one could monitor changes made to the file.
    /// </summary>
    public class PersistentTextReader : IDisposable
    {
        private FileStream m_stream;
        private long m_position;
        private string m_md5Hash;
        private const int HASH_BUF_SIZE = 32;

        /// <summary>
        /// PersistentTextReader Required Parameters Constructor
        /// </summary>
        /// <param name="path">full path to file to be read</param>
        /// <param name="lastKnownPosition">the file's last known position (use 0 to read from the beginning of the file)</param>
        /// <param name="previousMd5Hash">the file's previous md5 hash (could be null)</param>
        public PersistentTextReader(string path, long lastKnownPosition, string previousMd5Hash)
        {
            m_position = lastKnownPosition;
            m_md5Hash = previousMd5Hash;
            OpenAndSeekFile(path);
        }

        /// <summary>
        /// PersistentTextReader Parameters Constructor
        /// </summary>
        /// <param name="path">full path to file to be read</param>
        public PersistentTextReader(string path) : this(path, 0, null)
        {
        }

        /// <summary>
        /// PersistentTextReader private Constructor
        /// </summary>
        private PersistentTextReader()
        {
        }

        /// <summary>
        /// Opens the file and seek it back to the last known position.
        /// </summary>
        /// <param name="path">full path to the file to be opened.</param>
        private void OpenAndSeekFile(string path)
        {
            m_stream = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite);
            CheckHashChangeAndUpdate(); // alters (sets to 0) m_position if the hashes are different.
            // This seek must come after the hash check, which reads from the start of the stream
            // and may reset m_position.
            m_stream.Seek(m_position, SeekOrigin.Begin);
        }

        /// <summary>
        /// Check for a change in the hash, indicating a change to the file.
        /// </summary>
        private void CheckHashChangeAndUpdate()
        {
            // The buffer is always 32 bytes and zero-filled, so a file shorter than that is hashed
            // with trailing zeros. Appending to such a file changes its fingerprint and sends
            // reading back to the start.
            byte[] hashBuffer = new byte[HASH_BUF_SIZE];
            if (m_stream.CanRead)
                // read up to HASH_BUF_SIZE bytes from the beginning of the file (or its entire length)
                m_stream.Read(hashBuffer, 0, Math.Min((int)m_stream.Length, HASH_BUF_SIZE));
           
            MD5 md5 = MD5.Create();
            var newHash = ConvertByteArrayToString(md5.ComputeHash(hashBuffer));
            // A null previous hash never equals the computed one, so a first open always starts at
            // position 0, whatever lastKnownPosition was.
            if (!newHash.Equals(m_md5Hash))
            {
                // if hash has changed, need to either create it or start parse from the beginning.
                m_position = 0; 
                m_md5Hash = newHash;
            }
        }

        /// <summary>
        /// Reads a line of characters from the persistent reader, then update the persistent reader's state (position, md5 hash) accordingly.
        /// </summary>
        /// <param name="newHash">outputs the current md5 hash</param>
        /// <param name="newPosition">outputs the new position</param>
        /// <returns>a line of text (and updated m_md5Hash and m_position) or null if no characters were read since last file modification</returns>
        public string ReadLine(out string newHash, out long newPosition)
        {
            string retVal = null;
            StreamReader reader = new StreamReader(m_stream);
            retVal = reader.ReadLine();
            // This adds the line's length in bytes, without its terminator. The terminator
            // bytes are counted by the loop below.
            newPosition = m_position + (retVal != null ? reader.CurrentEncoding.GetByteCount(retVal) : 0);
            // The StreamReader buffers ahead of the line it returns, so the underlying stream is
            // moved back to just after the line's text.
            reader.BaseStream.Seek(newPosition, SeekOrigin.Begin);
            int charAsInt;
            bool textExists = false;
            bool isBreaker = true;
            // This consumes every consecutive CR or LF byte, so "\r\n" adds 2 and blank lines are
            // skipped over. It stops at the first other byte or at end of file (-1).
            while(isBreaker)
            {
                charAsInt = reader.BaseStream.ReadByte();
                switch (charAsInt)
                {
                    case '\n':
                    case '\r':
                        textExists = true; // There's still text to be read
                        newPosition++;
                        break;
                    default:
                        isBreaker = false;
                        break;
                }
            }
            newHash = m_md5Hash;
            // A line with no break after it is treated as incomplete. The position is left
            // unchanged and null is returned, so that line is read again once more text is
            // appended.
            if (textExists)
            {
                m_position = newPosition;
                m_stream.Seek(m_position, SeekOrigin.Begin);
                return retVal;
            }
            newPosition = m_position;
            return null;
        }

        /// <summary>
        /// Helper method to convert a byte array to a string.
        /// </summary>
        /// <param name="byteArray">byte array</param>
        /// <returns>a string representation of the byte array</returns>
        private static string ConvertByteArrayToString(byte[] byteArray)
        {
            // Gives dash-separated hex pairs. A 16-byte MD5 hash becomes 47 characters.
            return BitConverter.ToString(byteArray);
        }

        /// <summary>
        /// IDisposable Implementation
        /// </summary>
        public void Dispose()
        {
            m_stream.Close();
        }

    }
}
