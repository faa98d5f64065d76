/*
 * Console entry point that hosts the ModuleHost service directly, outside the Windows service
 * wrapper, logs a start line and keeps the host open for manual testing.
 */
using brilaVik.Logger;
using System;
using System.ServiceModel;

namespace CallerService
{
    public static class TestProgram
    {
        public static void Main()
        {
            AppDomain.CurrentDomain.UnhandledException += new UnhandledExceptionEventHandler(CurrentDomain_UnhandledException);
            ServiceHost host = new ServiceHost(typeof(ModuleHost));
            TextLogger.Append(TextLogger.Level.ERROR, "Starting eyeShare Caller Server Test Program");
            host.Open();
            // Blocks until a key is pressed, so the process and its open host stay alive.
            Console.ReadKey();
        }

        static void CurrentDomain_UnhandledException(object sender, UnhandledExceptionEventArgs e)
        {
        }
    }
}
