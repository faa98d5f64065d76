using System.Configuration;

namespace eyeShareCMD.My
{
    /// <summary>
    /// The project's settings (it keeps none of its own; the install path lives in the registry).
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
