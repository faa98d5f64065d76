/*
 * Wraps a message in a default LogEntry and writes it through the Enterprise Library Logger.
 */
using Microsoft.Practices.EnterpriseLibrary.Logging;

namespace CommonInfrastructure.Utilities
{
    public class esLogger
    {
        public static void Write(string msg)
        {
            LogEntry entry = new LogEntry();
            entry.Message = msg;
            Logger.Write(entry);
        }
    }
}
