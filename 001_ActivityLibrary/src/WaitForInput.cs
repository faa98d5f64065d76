/*
 * A Wait activity variant for waiting on user input. It adds no members and only sets its name,
 * description, toolbox image and type name, and it uses WaitDesigner like WaitForSMS.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Classes;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(WaitForInput), "Resources.timer.png")] 
    [Designer(typeof(WaitDesigner), typeof(IDesigner))]
    public class WaitForInput : Wait
    {
        private void InitializeComponent()
        {
            this.Description= "Wait for user input";
            this.Name = "WaitForInput";
        }

        #region Constructors
        /// <summary> 
        /// Default constructor
        /// </summary> 
        public WaitForInput()
        {
            InitializeComponent();
            // Set after InitializeComponent, from the runtime type.
            TypeName = this.GetType().Name;
        }
        
        #endregion
    }
}
