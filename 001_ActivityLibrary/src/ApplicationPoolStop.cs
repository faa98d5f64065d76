/*
 * Defines a workflow activity that holds what is needed to stop an application pool: a pool name,
 * a user name and a password, plus the target host inherited from BaseActivityWithHost. It only
 * stores settings, and its designer edits them.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;

namespace ActivityLibrary
{
    [Designer(typeof(ApplicationPoolStopDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(ApplicationPoolStop), "Resources.getOperatingSystem.png")]
    public class ApplicationPoolStop : BaseActivityWithHost
    {
        public ApplicationPoolStop()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string Password { get; set; }
        [Browsable(false)]
        public string UserName { get; set; }
        [Browsable(false)]
        public string ApplicationPoolName { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "ApplicationPoolStop";
            this.Description = "Stops the named application pool on the designated server.";
        }
    }
}
