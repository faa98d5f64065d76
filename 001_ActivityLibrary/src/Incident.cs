/*
 * Base incident activity, holding integer fields for type, incident number, number and
 * classification. Subclasses such as CloseIncident and IncidentStatus reuse these fields.
 */
using System;
using System.Workflow.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel;

namespace ActivityLibrary
{
    public class Incident : BaseActivity
    {
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "Incident";
        }

        public Incident()
        {
	        InitializeComponent();
            TypeName = this.GetType().Name;
            // -1 is the starting incident number until one is assigned.
            IncidentNumber = -1;
        }

        [Browsable(false)]
        public int Type { get; set; }
        [Browsable(false)]
        public int IncidentNumber { get; set; }
        [Browsable(false)]
        public int Number { get; set; }
        [Browsable(false)]
        public int Classification { get; set; }
    }
}
