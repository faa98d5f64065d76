/*
 * Defines an incident activity that closes the incident which started the current workflow. It
 * carries a close reason and a flag saying whether a notification was sent.
 */
using System.Workflow.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.ComponentModel;

namespace ActivityLibrary
{
    [Designer(typeof(CloseIncidentDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(CloseIncident), "Resources.closeIncident.png")]
    public class CloseIncident : Incident
    {
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Close the incident that activated current workflow.";
            this.Name = "CloseIncident";
        }

        public CloseIncident()
        {
            InitializeComponent();
            // GetType returns the runtime type, so this records "CloseIncident" or a subclass's
            // name.
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string Reason { get; set; }

        [Browsable(false)]
        public bool IsNotificationSent { get; set; }
    }
}
