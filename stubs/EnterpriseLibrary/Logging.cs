// Stand-in for Microsoft.Practices.EnterpriseLibrary.Logging (Logger, LogEntry): entries go to
// System.Diagnostics.Trace, tagged with their category.
using System.Collections.Generic;
using System.Diagnostics;

namespace Microsoft.Practices.EnterpriseLibrary.Logging
{
    public class LogEntry
    {
        public string Message { get; set; }

        public ICollection<string> Categories { get; set; } = new List<string> { "General" };
    }

    public static class Logger
    {
        public static void Write(object message, string category)
        {
            LogEntry entry = new LogEntry();
            entry.Message = message == null ? null : message.ToString();
            entry.Categories = new List<string> { category };
            Write(entry);
        }

        public static void Write(LogEntry entry)
        {
            Trace.WriteLine(entry.Message, string.Join(",", entry.Categories));
        }
    }
}
