using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Base of the activities on a process of a host: the process and the credentials to reach the host.
    /// </summary>
    public class Process : BaseActivityWithHost
    {
        public Process()
        {
        }

        [Browsable(false)]
        public string ProcessName { get; set; }

        [Browsable(false)]
        public string UserName { get; set; }

        [Browsable(false)]
        public string Password { get; set; }
    }
}
