using System;
using System.IO;

namespace ActivityLibrary
{
    /// <summary>
    /// Appends the activity library's errors to ActivityLibrary.log beside the library.
    /// </summary>
    public static class Log
    {
        private static readonly object sync = new object();

        public static void WriteLog(string message)
        {
            lock (sync)
            {
                File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ActivityLibrary.log"), string.Format("{0:yyyy-MM-dd HH:mm:ss} {1}{2}", DateTime.Now, message, Environment.NewLine));
            }
        }

        public static void WriteLog(string source, string action, string message)
        {
            WriteLog(string.Format("{0} - {1}: {2}", source, action, message));
        }
    }
}
