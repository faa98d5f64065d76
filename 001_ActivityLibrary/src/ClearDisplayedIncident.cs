/*
 * Declares an Incident-derived workflow activity that the workflow designer shows with its own
 * toolbox icon and designer class. The constructor sets its display name and description, then
 * records its runtime type name. TheEvent is a plain string property filled in from outside.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Web;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Forms;
using ActivityLibraryCommonUiInfrastructure.EventArguments;

namespace ActivityLibrary
{
    /// <summary>
    /// ClearDisplayedIncident activity designer properties
    /// </summary>
    [ToolboxBitmap(typeof(ClearDisplayedIncident), "Resources.plus.png")]
    [Designer(typeof(ClearDisplayedIncidentDesigner), typeof(IDesigner))]
    public class ClearDisplayedIncident : Incident
    {
        /// <summary>
        /// ClearDisplayedIncident Ctor
        /// </summary>
        public ClearDisplayedIncident()
        {
            InitializeComponent();
            // GetType() gives the runtime type, so a subclass records its own name here.
            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// Event for chart removal
        /// </summary>
        public string TheEvent { get; set; }

        /// <summary>
        /// ClearDisplayedIncident initialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "ClearDisplayedIncident";
            this.Description = "Removes an incident from the dashboard";
        }
    }
}
