// Stand-in for brilaVik_WebDAV.Class1, the e-mail module's helper for an Exchange server over WebDAV.
// No Exchange server can be had here: a plain stand-in that reports the server unreachable, in the
// forms the module reads (an "Error" row when reading, an error text when sending).
using System.Collections;

namespace brilaVik_WebDAV
{
    public class Class1
    {
        private const string Unreachable = "Error: no Exchange WebDAV server can be reached at ";

        public ArrayList ReadMail(string server, string userName, string password, int virtualDirectory)
        {
            return new ArrayList { Unreachable + server };
        }

        public string SendEmail(string server, string userName, string password, string from, string to, string subject, string body, int isHtml, int virtualDirectory)
        {
            return Unreachable + server;
        }
    }
}
