using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Returns the operating system of a host.
    /// </summary>
    [Designer(typeof(GetOperatingSystemDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(GetOperatingSystem), "Resources.getOperatingSystem.png")]
    public class GetOperatingSystem : BaseActivityWithHost
    {
        public GetOperatingSystem()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string UserName { get; set; }

        [Browsable(false)]
        public string Password { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "GetOperatingSystem";
            this.Description = "Get the operating system of a host";
        }
    }
}
