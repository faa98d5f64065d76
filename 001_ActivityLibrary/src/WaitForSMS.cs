/*
 * A Wait activity variant for waiting on an SMS. It only sets its name, description, toolbox image
 * and type name, and it uses WaitDesigner.
 */
using System.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Drawing;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(WaitForSMS), "Resources.wait4sms.png")]
    [Designer(typeof(WaitDesigner), typeof(IDesigner))]
    public class WaitForSMS : Wait
    {
        private void InitializeComponent()     
        {     
            this.Name = "WaitForSMS"; 
            this.Description= "Wait for SMS";
        }
        #region Constructors
        public WaitForSMS()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }
        
        #endregion
    }
}
