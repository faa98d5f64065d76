/*
 * Defines a Wait variant that waits for a command. It keeps Wait's timeout and designer, and only
 * changes the name, the description and TypeName.
 */
using System.Workflow.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.ComponentModel;

namespace ActivityLibrary
{
    [Designer(typeof(WaitDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(WaitForCMD), "Resources.timer.png")]
    public class WaitForCMD : Wait
    {
        public WaitForCMD()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "WaitForCMD";
            this.Description = "Wait for command";
        }
    }
}
