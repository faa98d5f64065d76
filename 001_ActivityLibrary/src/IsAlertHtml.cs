/*
 * Declares a workflow activity, derived from BaseActivity, with its own toolbox icon and designer;
 * construction sets its display name and description, records its runtime type name and marks it
 * valid.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Interfaces;
using ActivityLibrary.Forms;

namespace ActivityLibrary
{
    /// <summary>
    /// IsAlertHtml activity designer properties
    /// </summary>
    [ToolboxBitmap(typeof(IsAlertHtml), "Resources.continue.png")]
    [Designer(typeof(IsAlertHtmlDesigner), typeof(IDesigner))]
    public class IsAlertHtml : BaseActivity
    {
        /// <summary>
        /// IsAlertHtml Ctor
        /// </summary>
        public IsAlertHtml()
        {
            InitializeComponent();

            TypeName = this.GetType().Name;
            // Starts valid, as the class defines no settings of its own to check.
            IsValid = true;
        }

        /// <summary>
        /// IsAlertHtml class initialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
			this.Name = "IsAlertHtml";
            this.Description = "Returns true if alert input is HTML email";
        }
    }
}
