/*
 * Defines an incident activity that checks an incident's status. It adds no fields of its own,
 * only a name, a description and TypeName.
 */
using System.Workflow.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.ComponentModel;

namespace ActivityLibrary
{
    [Designer(typeof(IncidentStatusDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(IncidentStatus), "Resources.plus.png")]
    public class IncidentStatus : Incident
    {
        public IncidentStatus()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Check incident status";
            this.Name = "IncidentStatus";
        }
    }
}
