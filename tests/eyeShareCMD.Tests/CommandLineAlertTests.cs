using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;
using Xunit;

namespace eyeShareCMD.Tests
{
    /// <summary>
    /// The command-line alert (out/eyeShareCMD.exe) sent to the engine stand-in on 127.0.0.1:11000.
    /// </summary>
    public class CommandLineAlertTests
    {
        static readonly string Out = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../out"));

        static string Run(string arguments, out int exitCode)
        {
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\eyeShare"))
                key.SetValue("InstallationPath", Out);
            ProcessStartInfo start = new ProcessStartInfo("mono", "eyeShareCMD.exe " + arguments)
            {
                WorkingDirectory = Out, UseShellExecute = false, RedirectStandardOutput = true
            };
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            using (Process process = Process.Start(start))
            {
                string output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                exitCode = process.ExitCode;
                return output;
            }
        }

        static object Recorded(string subject, string column)
        {
            using (SqlConnection connection = new SqlConnection("Data Source=127.0.0.1,1433;Initial Catalog=brilaVik;User ID=sa;Password=sa"))
            using (SqlCommand command = new SqlCommand("SELECT " + column + " FROM engine_messages WHERE Subject = @subject", connection))
            {
                command.Parameters.AddWithValue("@subject", subject);
                connection.Open();
                return command.ExecuteScalar();
            }
        }

        [Fact]
        public void AlertReachesTheEngine()
        {
            string subject = "Disk full " + Guid.NewGuid().ToString("N");
            int exitCode;
            // Mono quotes only arguments with spaces when it rebuilds the command line, so the address carries its quotes.
            string output = Run("-p '\"127.0.0.1\"' -r '\"11000\"' -s \"cmd line\" -d \"all admins\" -j \"" + subject + "\" -b \"C: at 95%(enter)host 7\" -o \"<b>C:</b> at 95%\"", out exitCode);

            Assert.Contains("Message sent", output);
            Assert.Equal(0, exitCode);
            Assert.Equal(999999, Convert.ToInt32(Recorded(subject, "ModuleNumber")));
            Assert.Equal("cmd line", Recorded(subject, "MsgFrom"));
            Assert.Equal("C: at 95%\r\nhost 7", Recorded(subject, "Body"));
            Assert.Contains("OriginalBody= \"<b>C:</b> at 95%\"\n", (string)Recorded(subject, "Params"));
        }

        [Fact]
        public void MissingBodyOrValueShowsTheUsage()
        {
            string subject = "No body " + Guid.NewGuid().ToString("N");
            int exitCode;
            Assert.Contains("Usage:", Run("-p '\"127.0.0.1\"' -s \"cmd line\" -j \"" + subject + "\"", out exitCode));
            Assert.Equal(1, exitCode);
            Assert.Contains("Usage:", Run("-s \"cmd line\" -b \"a body\" -p", out exitCode));
            Assert.Equal(1, exitCode);
            Assert.Null(Recorded(subject, "Number"));
        }
    }
}
