using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Base of the actions on a whole server: the credentials to reach it.
    /// </summary>
    public class ServerAction : BaseActivityWithHost
    {
        public ServerAction()
        {
        }

        [Browsable(false)]
        public string UserName { get; set; }

        [Browsable(false)]
        public string Password { get; set; }
    }
}
