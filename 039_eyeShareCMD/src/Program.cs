/*
 * Sends one message to a server from the command line and returns 0 when the server's reply
 * contains the key "ok", or 1 otherwise. Main first reads an installation folder from the registry
 * and makes it the working directory. It then takes the flagged values from the quote-split
 * command line and treats everything after an unquoted "-o" as an HTML body. After checking the
 * required values and defaulting the port, it passes a field dictionary to the proxy returned by
 * GetServer. Static fields carry the parsed values from parsing through sending to the final log
 * lines.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace eyeShareCMD
{
    public class AsynchronousSocketListener
    {
        public AsynchronousSocketListener()
        {
        }

        /// <summary>
        /// Passed as the callback to GetModuleService in GetServer; it ignores its argument and
        /// always returns an empty string.
        /// </summary>
        public static string ReadCallback(ModuleComm.Commons.DataContracts.SerializableDictionary Parameters)
        {
            return "";
        }

    }
    /// <summary>
    /// Its static fields are set by Main's parsing and read again when building the message and
    /// logging; apart from BuildNumber, InstallationPath and reg_read they start as null.
    /// </summary>
    internal sealed class Module1
    {
        static string Source;
        static string Destination;
        static string Subject;
        static string Body;
        static string OriginalBody;
        static string eyeShareIPAddress;
        static string eyeSharePort;
        /// <summary>
        /// Written to the log at start-up as "Version 3.6".
        /// </summary>
        static string BuildNumber = "3.6";
        /// <summary>
        /// Stays empty when the registry read fails, in which case Main leaves the working
        /// directory unchanged.
        /// </summary>
        static string InstallationPath = "";
        static int reg_read = 0;

        /// <summary>
        /// Starts empty, so when no proxy is obtained, the "ok" check in Main fails and the run
        /// exits with 1.
        /// </summary>
        static Dictionary<string, string> ModuleResponseDictionary = new Dictionary<string, string>();

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining | System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)]
        [System.STAThread]
        public static int Main(string[] Args)
        {

            GetInstallationPath();
            if (!string.IsNullOrEmpty(InstallationPath))
            {
                System.IO.Directory.SetCurrentDirectory(InstallationPath);
            }

            writelog(2, "Version " + BuildNumber);

            int y = 0;

            string CommandLine = Microsoft.VisualBasic.Interaction.Command();
            string[] CmdArgs = CommandLine.Split('"');

            for (y = 0; y < CmdArgs.Length; y++)
            {
                CmdArgs[y] = CmdArgs[y].Trim().Replace("\"", "");
            }

            bool valid_html = false;

            try
            {
                for (y = 0; y < CmdArgs.Length; y++)
                {

                    // Matching ignores case, unknown elements are skipped and a repeated flag
                    // keeps its last value. A flag in the final element reads past the array end,
                    // which throws and lands in the catch below.
                    switch (CmdArgs[y].ToLower())
                    {
                        case "-p":
                            eyeShareIPAddress = CmdArgs[y + 1];
                            break;
                        case "-s":
                            Source = CmdArgs[y + 1];
                            break;
                        case "-d":
                            Destination = CmdArgs[y + 1];
                            break;
                        case "-j":
                            Subject = CmdArgs[y + 1];
                            break;
                        case "-b":
                            Body = CmdArgs[y + 1];
                            break;
                        case "-r":
                            eyeSharePort = CmdArgs[y + 1];
                            break;

                    }

             
                }

                // Everything after the first "-o" outside quotes in the raw command line, quotes and
                // spacing included, becomes the HTML body. The scan starts from the beginning and
                // skips "-o" appearing inside an earlier quoted value.
                bool in_quotes = false;
                for (int i = 0; i < CommandLine.Length; i++)
                {
                    if (valid_html)
                    {
                        OriginalBody = CommandLine.Substring(i);
                        break;
                    }

                    if (CommandLine[i] == '"')
                    {
                        in_quotes = !in_quotes;
                    }

                    if (!in_quotes && i + 2 <= CommandLine.Length && CommandLine.Substring(i, 2) == "-o")
                    {
                        valid_html = true;
                        // Together with the loop's own increment, this moves i past the 'o', so
                        // for "-o <b>hi</b>" the body is " <b>hi</b>" with its leading space. If
                        // "-o" ends the line, the loop stops first and OriginalBody stays null.
                        i++;
                    }
                }
               
            }

            catch
            {
                Console.WriteLine("Usage: -p \"IPAddress\" -r \"Port\" -s \"Source\" -d \"Destination\" -j \"Subject\" -b \"Body\" -o Html Body");
                writelog(2, "Missing Arguments");
                // Returning here ends the run with an error code, so the code that follows never
                // runs with missing arguments.
                return 1;
            }

            // The non-short-circuit | evaluates all three checks; only -p, -s and -b are required,
            // while the destination, subject and port may be missing.
            if (string.IsNullOrEmpty(eyeShareIPAddress) | string.IsNullOrEmpty(Source) | string.IsNullOrEmpty(Body))
            {

                Console.WriteLine("Usage: -p \"IPAddress\" -r \"Port\" -s \"Source\" -d \"Destination\" -j \"Subject\" -b \"Body\" -o Html Body");
                writelog(2, "Missing Arguments");
                return 1;
            }

        
           // Each "(enter)", in any letter case, becomes CRLF in the plain body only; OriginalBody
           // keeps its text as given.
           Body = Regex.Replace(Body, @"\(enter\)", "\r\n", RegexOptions.IgnoreCase);
            Dictionary<string, string> InitData = new Dictionary<string, string>();

            InitData["ReplayMode"] = "SendingToServer";
            InitData["Date"] = Microsoft.VisualBasic.Strings.Format(Microsoft.VisualBasic.DateAndTime.Now, "yyyy-MM-dd HH:mm:ss");
            InitData["Time"] = Microsoft.VisualBasic.Strings.Format(Microsoft.VisualBasic.DateAndTime.Now, "yyyy-MM-dd HH:mm:ss");
            InitData["ModuleNumber"] = "999999";
            InitData["From"] = Source;
            InitData["To"] = Destination;
            InitData["Subject"] = Subject;
            InitData["Body"] = Body;
            InitData["OriginalBody"] = OriginalBody;

            // The default is applied after validation, so 11000 is also the port written to the
            // log.
            if (string.IsNullOrEmpty(eyeSharePort))
            {
                eyeSharePort = "11000";
            }

            try
            {
                ModuleProxy.ModuleServiceProxy ModuleService = GetServer(eyeShareIPAddress, eyeSharePort);

                if (ModuleService == null)
                {
                    Console.WriteLine("Error unable to communicate with eyeShare server");

                    // No return follows, so control reaches the "ok" check with the still-empty
                    // response dictionary and takes the error branch, which returns 1.
                    writelog(2, "Unable to communicate with eyeShare server " + Microsoft.VisualBasic.Information.Err().Description);
                }
                else
                {
                    ModuleComm.Commons.DataContracts.InitData initdata = new ModuleComm.Commons.DataContracts.InitData();
            
                      
                    initdata.SetDictionary(InitData);
                    initdata.SetDictionary(InitData);
                    // The reply replaces the dictionary, and success is decided only by whether it
                    // holds the key "ok".
                    ModuleResponseDictionary = ModuleService.Init(initdata);
               
                   

                    // Runs only after Init returns; an exception from Init goes straight to the
                    // catch, which returns 1.
                    ModuleService.Close();
                }
            }            
            catch (Exception ex)
            {

                Console.WriteLine("Error sending message");
                Console.WriteLine(Microsoft.VisualBasic.Information.Err().Description);
                writelog(2, "Unable to communicate with eyeShare server " + Microsoft.VisualBasic.Information.Err().Description);
                return 1;

            }

            // Both branches write the same fields to the log and differ only in the first line;
            // only success prints "Message sent".
            if (ModuleResponseDictionary.ContainsKey("ok"))
            {

                writelog(2, "Alert sent");
                writelog(2, "IPAddress: " + eyeShareIPAddress);
                writelog(2, "Port: " + eyeSharePort);
                writelog(2, "Source: " + Source);
                writelog(2, "Destination: " + Destination);
                writelog(2, "Subject: " + Subject);
                writelog(2, "Body: " + Body);
                writelog(2, "Html Body: " + OriginalBody);
                writelog(2, "");
            
                Console.WriteLine("Message sent");
                return 0;

            }
            else
            {
                writelog(2, "Alert error");
                writelog(2, "IPAddress: " + eyeShareIPAddress);
                writelog(2, "Port: " + eyeSharePort);
                writelog(2, "Source: " + Source);
                writelog(2, "Destination: " + Destination);
                writelog(2, "Subject: " + Subject);
                writelog(2, "Body: " + Body);
                writelog(2, "Html Body: " + OriginalBody);
                writelog(2, "");

                return 1;
            }

        }



        /// <summary>
        /// Reads the InstallationPath value under HKLM\SOFTWARE\eyeShare. Any failure, such as a
        /// missing key that leaves key null, is swallowed and leaves InstallationPath empty.
        /// </summary>
        public static void GetInstallationPath()
        {
            try
            {
                Microsoft.Win32.RegistryKey key;

                // The key is opened for reading only (second argument false), as it is only
                // read here.
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(System.IO.Path.Combine(@"SOFTWARE", "eyeShare"), false);

                // For a stored value of D:\Tools, this gives D:\Tools\eyeShare CMD\, with a
                // trailing separator.
                InstallationPath = key.GetValue("InstallationPath").ToString() + @"\eyeShare CMD\";

            }
            catch (Exception ex)
            {
            }

        }



        /// <summary>
        /// Returns whatever GetModuleService gives, null included; Main treats null as an
        /// unreachable server.
        /// </summary>
        public static ModuleProxy.ModuleServiceProxy GetServer(string IPAddress, string Port)
        {
            ModuleProxy.ModuleServiceProxy module = ModuleProxy.ModuleProxy.GetModuleService(IPAddress, Port, "", AsynchronousSocketListener.ReadCallback);

            if (!(module == null))
            {
                return module;
            }
            else
            {
                return null;
            }
        }
  

        /// <summary>
        /// LogType is passed through unchanged, and every call here uses 2. Exceptions from the
        /// logger are swallowed, so a logging failure never stops the send or changes the exit
        /// code.
        /// </summary>
        public static void writelog(int LogType, string LogMessage)
        {
            try
            {
                brilaVik.Logger.TextLogger.Append(LogType, LogMessage);

            }
            catch (Exception ex)
            {
            }
        }

    }
}
