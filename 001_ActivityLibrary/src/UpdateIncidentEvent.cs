/*
 * Incident activity for updating an event, holding one extra string, NewEvent, and drawn by
 * UpdateIncidentEventDesigner. The constructor names it, then sets Type, IncidentNumber and
 * TypeName defaults.
 */
using System;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(UpdateIncidentEvent), "Resources.plus.png")]
    [Designer(typeof(UpdateIncidentEventDesigner), typeof(IDesigner))]
    public class UpdateIncidentEvent : Incident
    {
        public UpdateIncidentEvent()
        {
            InitializeComponent();
            // The base Incident constructor runs before this body, so these defaults replace
            // anything it set.
            this.Type = 0;
            this.IncidentNumber = -1;
            this.TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Update an incident event";
            this.Name = "UpdateIncidentEvent";
        }

        [Browsable(false)]
        public string NewEvent { get; set; }
    }
}
