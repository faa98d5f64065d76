using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.ComponentModel.Design;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace eyeShareSQLConnector.My
{
    [DebuggerNonUserCode(), StandardModule()]
    [HideModuleName()]
    internal sealed class MySettingsProperty
    {
        [HelpKeyword("My.Settings")]
        internal static MySettings Settings
        {
            get
            {
                return MySettings.Default;
            }
        }
    }
}
