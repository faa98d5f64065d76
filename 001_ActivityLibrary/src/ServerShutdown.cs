/*
 * Declares the ServerShutdown workflow activity, a ServerAction subclass that shares
 * ServerActionDesigner. Apart from its constructor and setup method it adds no members; it sets
 * its default Name, Description and TypeName.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Drawing;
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
using System.Security.Principal;
using System.ComponentModel.Design.Serialization;

namespace ActivityLibrary
{
    /// <summary>
    /// Shutdown a remote server.
    /// </summary>
    [ToolboxBitmap(typeof(ServerShutdown), "Resources.executor.png")]
    [Designer(typeof(ServerActionDesigner), typeof(IDesigner))]
    public class ServerShutdown : ServerAction
    {
        /// <summary>
        /// Default designer name and description for a newly created activity; DebuggerNonUserCode
        /// makes the debugger step over it.
        /// </summary>
        [DebuggerNonUserCode]
        private void InitializeComponent()
        {
            Name = "ServerShutdown";
            Description = "Shutdown the specified server";
        }

        /// <summary>
        /// Construct new for remotely shutting down a system.
        /// </summary>
        public ServerShutdown()
        {
            InitializeComponent();
            // TypeName records the runtime type name, which is "ServerShutdown" for this class.
            TypeName = this.GetType().Name;
        }
    }
}
