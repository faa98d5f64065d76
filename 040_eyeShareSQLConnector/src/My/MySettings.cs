using System.Configuration;

namespace eyeShareSQLConnector.My
{
    /// <summary>
    /// The project's settings (it keeps none of its own; the connection string lives in the registry).
    /// </summary>
    internal sealed partial class MySettings : ApplicationSettingsBase
    {
        private static readonly MySettings defaultInstance = (MySettings)Synchronized(new MySettings());

        public static MySettings Default
        {
            get { return defaultInstance; }
        }
    }
}
