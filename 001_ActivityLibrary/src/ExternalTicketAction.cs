/*
 * A workflow activity derived from BaseActivity that holds one integer, ExternalNumber, and sets
 * its Name to "ExternalTicketAction" when constructed.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design; 
namespace ActivityLibrary
{
    public class ExternalTicketAction : BaseActivity
    {
        [System.Diagnostics.DebuggerNonUserCode] 
        private void InitializeComponent()
        {
            this.Name = "ExternalTicketAction";
        }
        public ExternalTicketAction()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Hidden from the property grid; if never assigned, it stays at the int default of zero.
        /// </summary>
        [Browsable(false)]
        public int ExternalNumber { get; set; }
    }
}
