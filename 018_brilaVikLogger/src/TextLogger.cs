using System;
using System.Configuration;
using System.IO;
using System.Reflection;
using System.Diagnostics;

namespace brilaVik.Logger
{
  public class TextLogger
  {
        private static readonly string LOG_EXTENSION = "log";

        private static StreamWriter sw = null;
        private static int logLevel = (int) TextLogger.Level.OFF;
        private static int daysBackToHold = 14;
        private static DirectoryInfo logsDir = null;
        private static string logBaseFileName = null;
        private static DateTime? currentLoggedDay = null;
        private static readonly object syncRoot = new object();

        public enum Level { OFF = 0, LOW = 1, HIGH = 2, VERYHIGH = 3, ERROR = LOW, WARNING = LOW, Low = LOW, INFO = HIGH, DEBUG = VERYHIGH, Debug = VERYHIGH }

        static TextLogger()
        {
            string strLogish = ConfigurationManager.AppSettings["LogNumberOfDaysToPreserve"];
            int iLogish = 14; // Set a default
            // TryParse sets iLogish to 0 on failure, so the default must be reassigned here;
            // values below 1 are also rejected.
            if ((!int.TryParse(strLogish, out iLogish)) || (iLogish < 1))
            {
                iLogish = 14;
            }
            daysBackToHold = iLogish;

            string strLogLevelish = ConfigurationManager.AppSettings["LogLevel"];
            // A non-numeric LogLevel falls back to LOW; a numeric value is used as given, so 0 or
            // a negative turns logging off.
            if (!int.TryParse(strLogLevelish, out logLevel))
            {
                logLevel = (int) TextLogger.Level.LOW;
            }

            string logDir = ConfigurationManager.AppSettings["LogsDirectory"];
            string location = Assembly.GetExecutingAssembly().Location;

            // See if they specified a location in the config. If not, set default
            if (String.IsNullOrEmpty(logDir))
            {
                logDir = Path.Combine(Path.GetDirectoryName(location), "Logs");
            }
            if (!Directory.Exists(logDir))
            {
                // This runs once in the static constructor; if creation throws, the type fails to
                // initialise and every later call throws TypeInitializationException.
                logsDir = Directory.CreateDirectory(logDir);
            }
            else
            {
                logsDir = new DirectoryInfo(logDir);
            }

            string logFileName = ConfigurationManager.AppSettings["LogFilename"];
            if (!String.IsNullOrEmpty(logFileName))
            {
                logBaseFileName = logFileName;
            }
            else
            {
                Assembly entryAssembly = Assembly.GetEntryAssembly();
                logBaseFileName = Path.GetFileNameWithoutExtension(entryAssembly != null ? entryAssembly.Location : location);
            }
        }

        private static void OpenLogFile(string path)
        {
            try
            {
                if (!String.IsNullOrEmpty(path) && !File.Exists(path))
                {
                  FileStream fs = File.Create(path);
                  fs.Close();
                }
                // An empty path skips the create step, and AppendText then throws, which turns
                // logging off.
                sw = File.AppendText(path);
            }
            catch
            {
              // No point raising an exception here since logging itself has failed. At least
              // callers of this method will not break.

              // Known reasons why exceptions get thrown here:-
              // 1) File or Dir Permissions
              // 2) Service account lacks rights on the logs directory
              // 3) File is locked by another process for writing

              // Fail silently - DO NOT THROW EXCEPTION - can break application flow

              // Cancel logging since we haven't succeeded. Really bad.
              logLevel = (int) TextLogger.Level.OFF;
            }
        }

        private static void CreateNextLogAndDeleteOld()
        {
            if (sw != null)
            {
                // Get a lock on sw
                lock (sw)
                {
                    sw.Close();
                }
            }

            TimeSpan backToHoldSpan = TimeSpan.FromDays(daysBackToHold);
            // Only top-level files with the log extension are scanned, so other files in the
            // folder are never deleted.
            foreach (FileInfo file in logsDir.GetFiles("*." + LOG_EXTENSION, SearchOption.TopDirectoryOnly))
            {
                // Age is measured from the file's creation time, not its name; with 14 days, a
                // file created 15 days ago is deleted even if written to today.
                if ((DateTime.Now - file.CreationTime) > backToHoldSpan)
                {
                    try
                    {
                        file.Delete();
                    }
                    catch
                    {
                        // A file that cannot be deleted now is tried again at the next rollover.
                    }
                }
            }

            {
                // The name carries the date as ddMMyyyy, e.g. "App_05032024.log", so a restart on
                // the same day appends to that day's file.
                string nextLogName = String.Format("{0}_{1}.{2}", logBaseFileName, DateTime.Now.ToString("ddMMyyyy"), LOG_EXTENSION);
                {
                    string logPath = Path.Combine(logsDir.FullName, nextLogName);
                    OpenLogFile(logPath);
                }
            }
        }

        public static void Append(brilaVik.Logger.TextLogger.Level level, string message)
        {
          bool newDayLog = false;

          // A message is written only when its level is at or below the configured level; OFF
          // messages are always written unless logging is OFF.
          if (logLevel > (int) TextLogger.Level.OFF && logLevel >= (int) level)
          {
            try
            {
              // If there is no timestamp, this is the first time we have tried to log
              // OR
              // If the day has changed since the last entry, then get a new logfile
              lock (syncRoot)
              {
                if ((currentLoggedDay == null) || ((DateTime.Now.Date != ((DateTime) currentLoggedDay).Date)))
                {
                  currentLoggedDay = DateTime.Now.Date;
                  CreateNextLogAndDeleteOld();
                  newDayLog = true;
                }
              }

              // If the file could not be opened, sw is null or closed here; the resulting
              // exception is swallowed by the catch below, so nothing is written.
              lock (sw)
              {
                if (sw.BaseStream.CanWrite)
                {
                  if (newDayLog)
                  {
                    sw.WriteLine(GetLogHeader());
                  }
                  sw.WriteLine("[{0}] : {1}", DateTime.Now.ToString("HH:mm:ss"), message);
                  sw.WriteLine("-------------------------------");
                  sw.Flush();
                }
              }
            }
            catch
            {
              // Fail silently - DO NOT THROW EXCEPTION - can break application flow
            }
          }

          Debug.AutoFlush = true;
        }

        public static void Append(int level, string message)
        {
            TextLogger.Level loglevel = TextLogger.Level.OFF;
            try
            {
                // Enum.Parse on the number's text accepts any integer, even one with no named
                // member, so it may not throw; a value above VERYHIGH then logs only when logLevel
                // is at least that high.
                loglevel = (TextLogger.Level) Enum.Parse(typeof(TextLogger.Level), level.ToString());
            }
            catch
            {
                loglevel = TextLogger.Level.OFF;
            }

            Append(loglevel, message);
        }

        private static string GetLogHeader()
        {
          // How it will look:=
          /*
           * [22:21:00] : Log starting. Configuration: Log Level: 1, Days to hold back: 235
           * ---------------------------------------------
           * [22:29:00] : Module loaded
           * ---------------------------------------------
           * */
          string header;
          header = String.Format("[{0}] : {1}", DateTime.Now.ToString("dd-MM-yy HH:mm:ss"), string.Format("Log starting. Configuration: Log Level: {0}, Days to hold back: {1}", logLevel, daysBackToHold));
          return header;
        }
    }
}
