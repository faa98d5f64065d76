/*
 * Declares the ServiceResume workflow activity, another Service subclass edited through
 * ServiceDesigner. Its constructor sets the default Name, Description and TypeName.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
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
using ActivityLibraryUserControls;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Data.Odbc;
using System.Security.Cryptography;
using ActivityLibrary;


namespace ActivityLibrary
{
    /// <summary>
    /// Resumes a stopped service.
    /// </summary>
    [ToolboxBitmap(typeof(ServiceResume), "Resources.runSQL.png")]
    [Designer(typeof(ServiceDesigner), typeof(IDesigner))]
    public class ServiceResume : Service
    {
        /// <summary>
        /// Default name and description applied by the constructor; the debugger steps over this
        /// method.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            Name = "ServiceResume";
            Description = "Resume the selected service";
        }

        /// <summary>
        /// Creates the activity. TypeName becomes "ServiceResume", taken from GetType() after the
        /// defaults are set.
        /// </summary>
        public ServiceResume()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }
    }
}
