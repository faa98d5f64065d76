/*
 * Declares the ResetIncident workflow activity, a subclass of Incident drawn by
 * ResetIncidentDesigner. Its constructor sets the default Name and Description and records the
 * runtime type name in TypeName. Its Reason property is an auto-property hidden from the property
 * grid.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.Runtime;
using System.Workflow.Activities;
using System.Workflow.ComponentModel.Design;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Net.Mail;
using System.Diagnostics;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Data.Odbc;
using System.Security.Cryptography;
using ActivityLibrary;
using System.Security.Principal;
using System.ComponentModel.Design.Serialization;


namespace ActivityLibrary
{
    /// <summary>
    /// Resets the incident.
    /// </summary>
    [ToolboxBitmap(typeof(ResetIncident), "Resources.resetIncident.png")]
    [Designer(typeof(ResetIncidentDesigner), typeof(IDesigner))] 
    public class ResetIncident : Incident 
    {
        /// <summary>
        /// Called first in the constructor, so the defaults are in place before TypeName is
        /// assigned.
        /// </summary>
        [DebuggerNonUserCode]
        private void InitializeComponent() 
        { 
            Description = "Reset the incident that has initiated current workflow.";
            Name = "ResetIncident";
        }

        /// <summary>
        /// Constructor for reseting an incident.
        /// </summary>
        public ResetIncident()
        {
            InitializeComponent();
            // TypeName becomes "ResetIncident", taken from the runtime type.
            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public string Reason
        {
            // Plain storage with no checks; code can still set it even though Browsable(false)
            // hides it from the grid.
            get;
            set;
        }
    }
}
