using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Returns how many times an incident occurred.
    /// </summary>
    [Designer(typeof(IncidentNumberOfInstancesDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(IncidentNumberOfInstances), "Resources.incidentStatus.png")]
    public class IncidentNumberOfInstances : Incident
    {
        public IncidentNumberOfInstances()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public bool Default { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "IncidentNumberOfInstances";
            this.Description = "Get the number of instances of an incident";
        }
    }
}
