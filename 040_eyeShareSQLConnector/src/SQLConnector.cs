/*
 * Builds SQL Server connection strings, stores them encrypted in the local machine registry, reads
 * them back and tests connections. SQLConnector keeps one SqlConnectionStringBuilder across calls;
 * each configuration method sets its fields and then calls SaveSetting, which encrypts the whole
 * string with eyeShare_Encr in mode 0 and writes it to the ConnectionString value under
 * Software\eyeShare. ReadSettings reverses this with the same mode, so both sides depend on the
 * fixed settings held in eyeShare_Encr. eyeShare_Encr turns text into Rijndael CBC cipher output
 * as Base64, optionally re-encoded as hex, and its failures surface as null rather than
 * exceptions.
 */
using System;
using System.Text;
using System.Security.Cryptography;
using System.IO;
using System.Data.SqlClient;
using System.Net;
using System.Data;
using Microsoft.Win32;
using System.Security.Cryptography.X509Certificates;
using System.Net.Sockets;
using System.Security.Principal;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace eyeShareSQLConnector
{
    /// <summary>
    /// Encrypts and decrypts text with settings fixed in the constructor, so any two instances
    /// produce and accept the same output.
    /// </summary>
    public class eyeShare_Encr
    {
        /// <summary>
        /// Key derivation and cipher settings; Enc and Deco pass these unchanged to Encr and Decor,
        /// so changing any one makes previously stored values undecryptable.
        /// </summary>
        private string passPhrase;
        private string saltValue;
        private string hashAlgorithm;
        private int passwordIterations;
        private string initVector;
        private int keySize;

        public eyeShare_Encr()
        {
            passPhrase = "PASSPHRASE_PLACEHOLDER";
            saltValue = "SALT_PLACEHOLDER";
            hashAlgorithm = "SHA1";
            passwordIterations = 2;
            // Sixteen ASCII characters give the 16-byte IV that a 128-bit Rijndael block needs.
            initVector = "@1B2c3D4e5F6g7H8";
            keySize = 256;
        }

        /// <summary>
        /// Turns a hex string back into text, one character per two digits, e.g. "4142" becomes
        /// "AB"; returns null for odd length, for any character outside 0-9 and uppercase A-F, and
        /// for an empty string.
        /// </summary>
        private string confromhex(string sText)
        {
            string str = null;
            string result = null;
            string Value;
            try
            {
                int num;
                int cLen = Strings.Len(sText);
                if ((cLen % 2L) != 0)
                {
                    return str;
                }
                checked
                {
                    for (num = 1; num <= cLen; num += 1)
                    {
                        Value = Strings.Mid(sText, num, 1);
                        // The comparison is binary, so lowercase a-f fall outside both ranges and
                        // cause a null result.
                        if ((Operators.CompareString(Value, "0", false) < 0 | Operators.CompareString(Value, "9", false) > 0) && (Operators.CompareString(Value, "A", false) < 0 | Operators.CompareString(Value, "F", false) > 0))
                        {
                            return str;
                        }
                    }
                    for (num = 1; num <= cLen; num += 2)
                    {
                        // Prefixing "&H" lets Conversions.ToInteger read the pair as hexadecimal
                        // before Chr maps it to a character.
                        result += Conversions.ToString(Strings.Chr(Conversions.ToInteger("&H" + Strings.Mid(sText, num, 2))));
                    }
                }
                str = result;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return str;
        }

        /// <summary>
        /// Writes each character's code as two uppercase hex digits, e.g. "AB" becomes "4142", the
        /// form confromhex reads back; an empty input gives null.
        /// </summary>
        private string Contohex(string sText)
        {
            string str = null;
            string result = null;
            try
            {
                int num = 1;
                int num2 = Strings.Len(sText);
                for (int i = num; i <= num2; i = checked(i + 1))
                {
                    string Contohex = Conversion.Hex(Strings.Asc(Strings.Mid(sText, i, 1)));
                    // Codes below 16 give one digit, so the zero keeps every character at two
                    // digits for confromhex to split evenly.
                    if (Strings.Len(Contohex) == 1)
                    {
                        Contohex = "0" + Contohex;
                    }
                    result += Contohex;
                }
                str = result;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return str;
        }

        /// <summary>
        /// Derives the key from the pass phrase and salt, encrypts the UTF-8 bytes in CBC mode and
        /// returns Base64 when tp is 2, otherwise the hex form of that Base64 text; any exception
        /// yields null.
        /// </summary>
        private string Encr(string plainText, string passPhrase, string saltValue, string hashAlgorithm, int passwordIterations, string initVector, int keySize, int tp)
        {
            string str = null;
            try
            {
                byte[] rgbKey;
                byte[] bytes = Encoding.ASCII.GetBytes(initVector);
                byte[] rgbSalt = Encoding.ASCII.GetBytes(saltValue);
                byte[] inBuffer = Encoding.UTF8.GetBytes(plainText);
                PasswordDeriveBytes pdb = new PasswordDeriveBytes(passPhrase, rgbSalt, hashAlgorithm, passwordIterations);
                checked
                {
                    // With keySize 256 this asks for 32 bytes, giving a 256-bit key.
                    rgbKey = pdb.GetBytes((int)Math.Round((double)keySize / 8.0));
                    RijndaelManaged managed = new RijndaelManaged
                    {
                        Mode = CipherMode.CBC
                    };
                    ICryptoTransform encryptor = managed.CreateEncryptor(rgbKey, bytes);
                    MemoryStream memStream = new MemoryStream();
                    CryptoStream cryptoStream = new CryptoStream(memStream, encryptor, CryptoStreamMode.Write);
                    cryptoStream.Write(inBuffer, 0, inBuffer.Length);
                    // Writes the final padded block; without it ToArray would miss the last block
                    // and decryption would fail.
                    cryptoStream.FlushFinalBlock();
                    byte[] outBuffer = memStream.ToArray();
                    memStream.Close();
                    cryptoStream.Close();
                    string sTemp = Convert.ToBase64String(outBuffer);
                    if (tp == 2)
                    {
                        return sTemp;
                    }
                    return Contohex(sTemp);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return str;
        }

        /// <summary>
        /// Mirror of Encr: undoes the hex layer unless tp is 2, decodes Base64, decrypts with the
        /// same derived key and IV and returns the UTF-8 text, or null if any step throws.
        /// </summary>
        private string Decor(string cipherText, string passPhrase, string saltValue, string hashAlgorithm, int passwordIterations, string initVector, int keySize, int tp)
        {
            string str = null;
            try
            {
                if (tp == 2)
                {
                    cipherText = cipherText;
                }
                else
                {
                    cipherText = confromhex(cipherText);
                }
                byte[] bytes = Encoding.ASCII.GetBytes(initVector);
                byte[] rgbSalt = Encoding.ASCII.GetBytes(saltValue);
                // If confromhex rejected the input, cipherText is null here, the call throws and
                // the method returns null.
                byte[] cipherBytes = Convert.FromBase64String(cipherText);
                PasswordDeriveBytes pdb = new PasswordDeriveBytes(passPhrase, rgbSalt, hashAlgorithm, passwordIterations);
                checked
                {
                    byte[] rgbKey = pdb.GetBytes((int)Math.Round((double)keySize / 8.0));
                    RijndaelManaged managed = new RijndaelManaged
                    {
                        Mode = CipherMode.CBC
                    };
                    ICryptoTransform decryptor = managed.CreateDecryptor(rgbKey, bytes);
                    MemoryStream memStream = new MemoryStream(cipherBytes);
                    CryptoStream cryptoStream = new CryptoStream(memStream, decryptor, CryptoStreamMode.Read);
                    // Padded plaintext is never longer than the ciphertext, so this buffer has
                    // room for all decrypted bytes.
                    byte[] plainTextBytes = new byte[cipherBytes.Length + 1];
                    int decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length);
                    memStream.Close();
                    cryptoStream.Close();
                    string decrString = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount);
                    return decrString;
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return str;
        }

        /// <summary>
        /// tp selects the form: 1 returns the text unchanged, 0 gives hex-wrapped cipher text, 2
        /// gives Base64 cipher text, any other value gives null.
        /// </summary>
        public string Enc(string msgg, int tp)
        {
            string str = null;
            switch (tp)
            {
                case 1:
                    return msgg;

                case 0:
                    return Encr(msgg, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize, 0);

                case 2:
                    return Encr(msgg, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize, 2);
            }
            return str;
        }

        /// <summary>
        /// Must get the same tp that Enc used; e.g. hex output from mode 0 read with mode 2 fails
        /// Base64 decoding and returns null.
        /// </summary>
        public string Deco(string msgg, int tp)
        {
            string str = null;
            switch (tp)
            {
                case 1:
                    return msgg;

                case 0:
                    return Decor(msgg, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize, 0);

                case 2:
                    return Decor(msgg, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize, 2);
            }
            return str;
        }
    }

    /// <summary>
    /// Values set by one configuration call stay in the shared builder, so UserID and Password from
    /// an earlier SQL login remain in the string after a later switch to integrated security.
    /// </summary>
    public class SQLConnector
    {
        private SqlConnectionStringBuilder builder;

        public SQLConnector()
        {
            builder = new SqlConnectionStringBuilder();
        }

        /// <summary>
        /// Integrated security uses the Windows identity of the running process instead of a user
        /// name and password.
        /// </summary>
        public void WindowsAuthentication(string DataSource)
        {
            builder.IntegratedSecurity = true;
            builder.DataSource = DataSource;
            builder.MaxPoolSize = 1000;
            builder.MultipleActiveResultSets = true;
            SaveSetting();
        }

        public void SQLAuthentication(string DataSource, string UserName, string Password)
        {
            builder.DataSource = DataSource;
            builder.IntegratedSecurity = false;
            builder.UserID = UserName;
            builder.Password = Password;
            builder.MaxPoolSize = 1000;
            builder.MultipleActiveResultSets = true;
            SaveSetting();
        }
               

        /// <summary>
        /// Points at a named instance on the local machine's host name with fixed SQL credentials.
        /// </summary>
        public void DefaultConnection()
        {
            builder.IntegratedSecurity = false;
            builder.DataSource = Dns.GetHostName() + "\\RENVELIN";
            builder.UserID = "sa";
            builder.Password = "PASSWORD_PLACEHOLDER";
            builder.MaxPoolSize = 1000;
            builder.MultipleActiveResultSets = true;
            SaveSetting();
        }

        /// <summary>
        /// Encrypts the builder's current string in mode 0 and saves it, creating the registry key
        /// if needed; CreateSubKey under LocalMachine needs write access to that hive.
        /// </summary>
        private void SaveSetting()
        {
            if (!string.IsNullOrEmpty(builder.ConnectionString))
            {
                string sString;
                eyeShare_Encr encryptor = new eyeShare_Encr();
                sString = encryptor.Enc(builder.ConnectionString, 0);
                RegistryKey Registry = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\\eyeShare", RegistryKeyPermissionCheck.ReadWriteSubTree);
                Registry.SetValue("ConnectionString", sString);
                Registry.Close();
            }
        }

        public void SaveConnectionSettings(string SQLServer, string UserName, string Password, bool MixAuthentication)
        {
            builder.DataSource = SQLServer;
            builder.MaxPoolSize = 1000;
            builder.MultipleActiveResultSets = true;
            // MixAuthentication true means SQL login with the given user name and password; false
            // means integrated security, and the credentials are ignored.
            if (!MixAuthentication)
            {
                builder.IntegratedSecurity = true;
            }
            else
            {
                builder.IntegratedSecurity = false;
                builder.UserID = UserName;
                builder.Password = Password;
            }
            SaveSetting();
        }

        /// <summary>
        /// Returns an empty string when the registry key is absent, null when the stored value
        /// cannot be decrypted, and otherwise the plain connection string.
        /// </summary>
        public string ReadSettings()
        {
            string connstr;
            eyeShare_Encr eshEnc = new eyeShare_Encr();
            connstr = "";
            RegistryKey CurrentReg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\eyeShare", true);
            if (CurrentReg == null)
            {
                return connstr;
            }
            connstr = Conversions.ToString(CurrentReg.GetValue("ConnectionString"));
            CurrentReg.Close();
            // Mode 0 matches the mode SaveSetting uses when storing.
            connstr = eshEnc.Deco(connstr, 0);
            return connstr;
        }

        /// <summary>
        /// Builds its own local builder, so testing neither changes the shared builder nor writes
        /// to the registry; returns the literal "True" when the connection opens, otherwise the
        /// error description.
        /// </summary>
        public string TestConnection(string SQLServer, string UserName, string Password, bool MixAuthentication)
        {
           SqlConnectionStringBuilder Builder = new SqlConnectionStringBuilder();
            string res;
            try
            {                
                SqlConnection cnTest = new SqlConnection("");
                Builder.DataSource = SQLServer;                
                Builder.MaxPoolSize = 1000;
                Builder.MultipleActiveResultSets = true;
                if (!MixAuthentication)
                {
                    Builder.IntegratedSecurity = true;
                }
                else
                {
                    Builder.IntegratedSecurity = false;
                    Builder.UserID = UserName;
                    Builder.Password = Password;
                }
                cnTest.ConnectionString = Builder.ConnectionString;
                cnTest.Open();
                cnTest.Close();
            }
            catch (Exception ex)            
            {
                ProjectData.SetProjectError(ex);
                // The caller receives this message text instead of an exception, so any value
                // other than "True" means failure.
                res = Information.Err().Description;
                ProjectData.ClearProjectError();
                return res;
            }
            return "True";
        }        
    }
}
