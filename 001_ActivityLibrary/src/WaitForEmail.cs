/*
 * Wait activity that sets its Name, Description and TypeName, and relies on WaitDesigner and the
 * Wait base for everything else, with its own toolbox icon.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(WaitForEmail), "Resources.wait4email.png")]
    [Designer(typeof(WaitDesigner), typeof(IDesigner))]
    public class WaitForEmail : Wait
    {
        public WaitForEmail()
        {
            InitializeComponent();
            this.TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "WaitForEmail";
            this.Description = "Wait for email";
        }
    }
}
