/*
 * ExternalTicketAction variant that only sets Name, Description and TypeName. It shares
 * ExternalTicketActionDesigner with OpenExternalTicket and differs from it only in icon and text.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(UpdateExternalTicket), "Resources.updateTicket.png")]
    [Designer(typeof(ExternalTicketActionDesigner), typeof(IDesigner))]
    public class UpdateExternalTicket : ExternalTicketAction
    {
        public UpdateExternalTicket()
        {
            InitializeComponent();
            this.TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Update an open ticket on an external service.";
            this.Name = "UpdateExternalTicket";
        }
    }
}
