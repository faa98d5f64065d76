/*
 * Defines an activity that pauses a workflow for its timeout, one minute by default. WaitDesigner
 * draws it and edits it.
 */
using System.Workflow.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.ComponentModel;

namespace ActivityLibrary
{
    [Designer(typeof(WaitDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(Wait), "Resources.timer.png")]
    public class Wait : BaseActivityWithTimeout
    {
 
        public Wait()
        {
	        InitializeComponent();
            TimeInSeconds = 60;
            TypeName = this.GetType().Name;
            // A default timeout is already usable, so a new Wait needs no editing to count as
            // valid.
            IsValid = true;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Pause workflow";
            this.Name = "Wait";
        }
    }
}
