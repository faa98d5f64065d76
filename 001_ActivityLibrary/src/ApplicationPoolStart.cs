using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Starts an IIS application pool.
    /// </summary>
    [Designer(typeof(ApplicationPoolStartDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(ApplicationPoolStart), "Resources.getOperatingSystem.png")]
    public class ApplicationPoolStart : BaseActivityWithHost
    {
        public ApplicationPoolStart()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string UserName { get; set; }

        [Browsable(false)]
        public string Password { get; set; }

        [Browsable(false)]
        public string ApplicationPoolName { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "ApplicationPoolStart";
            this.Description = "Starts the named application pool on the designated server.";
        }
    }
}
