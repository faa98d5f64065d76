/*
 * Workflow activity that carries host settings from BaseActivityWithHost plus a user name and
 * password, and is drawn by SystemUptimeDesigner. The constructor sets Name and Description, then
 * records its own runtime type name in TypeName.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;

using System.Security.Principal;
using System.ServiceProcess;
using System.Security.Permissions;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(SystemUptime), "Resources.getOperatingSystem.png")]
    [Designer(typeof(SystemUptimeDesigner), typeof(IDesigner))]
    public class SystemUptime : BaseActivityWithHost
    {
        public SystemUptime()
        {
            InitializeComponent();
            this.TypeName = this.GetType().Name;
        }

        /// <summary>
        /// Browsable(false) keeps both credentials out of the property grid.
        /// </summary>
        [Browsable(false)]
        public string Password { get; set; }

        [Browsable(false)]
        public string UserName { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "SystemUptime";
            this.Description = "Get the operating system's uptime in seconds";
        }
    }
}
