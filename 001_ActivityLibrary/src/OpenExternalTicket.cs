/*
 * ExternalTicketAction variant that only sets Name, Description and TypeName. It shares
 * ExternalTicketActionDesigner with UpdateExternalTicket and differs from it only in icon and
 * text.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    [Designer(typeof(ExternalTicketActionDesigner), typeof(IDesigner)), ToolboxBitmap(typeof(OpenExternalTicket), "Resources.newTicket.png")]
    public class OpenExternalTicket : ExternalTicketAction
    {
        public OpenExternalTicket()
        {
            InitializeComponent();
            this.TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Open a new ticket on an external service.";
            this.Name = "OpenExternalTicket";
        }
    }
}
