using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Opens a new incident on an object and classification, with its severity, status, event and site.
    /// </summary>
    [Designer(typeof(NewIncidentDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(NewIncident), "Resources.newIncident.png")]
    public class NewIncident : Incident
    {
        public NewIncident()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public int SeverityNumber { get; set; }

        [Browsable(false)]
        public int Status { get; set; }

        [Browsable(false)]
        public string TheEvent { get; set; }

        [Browsable(false)]
        public int SiteId { get; set; }

        [Browsable(false)]
        public string SiteName { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "NewIncident";
            this.Description = "Open a new incident";
        }
    }
}
