/*
 * Declares the ServiceRestart workflow activity, a Service subclass edited through
 * ServiceDesigner. Its constructor sets the default Name, Description and TypeName.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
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
    /// Restarts a service.
    /// </summary>
    [ToolboxBitmap(typeof(ServiceRestart), "Resources.serviceres16.png")]
    [Designer(typeof(ServiceDesigner), typeof(IDesigner))]
    public class ServiceRestart : Service
    {
        /// <summary>
        /// Constructor for a ServiceRestart activity.
        /// </summary>
        public ServiceRestart()
        {
            // InitializeComponent runs first so that Name and Description are in place before
            // TypeName is assigned from the runtime type.
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// DebuggerNonUserCode lets the debugger step over this setup.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            Name = "ServiceRestart";
            Description = "Restart the selected service";
        }


    }
}
