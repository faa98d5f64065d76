/*
 * Declares a workflow activity that inherits its host handling from BaseActivityWithHost, appears
 * in the toolbox with its own icon and is edited through ApplicationPoolRecycleDesigner. The
 * constructor first sets the display Name and Description, then records the runtime type name in
 * TypeName. Its three string properties are plain auto-properties with no checks. Browsable(false)
 * keeps them out of the property grid, but code can still read and write them.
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

namespace ActivityLibrary
{
    /// <summary>
    /// This activity will stop and start an application pool.
    /// </summary>
    [ToolboxBitmap(typeof(ApplicationPoolRecycle), "Resources.getOperatingSystem.png")]
    [Designer(typeof(ApplicationPoolRecycleDesigner), typeof(IDesigner))] 
    public class ApplicationPoolRecycle : BaseActivityWithHost 
    {

        /// <summary>
        /// Sets the default Name and Description; DebuggerNonUserCode makes the debugger step over
        /// it.
        /// </summary>
        [DebuggerNonUserCode]
        private void InitializeComponent() 
        {
            Name = "ApplicationPoolRecycle";
            Description = "Stops and Starts the named application pool on the designated server.";
        }


        /// <summary>
        /// Constructor for an ApplicationPoolRecycle activity.
        /// </summary>
        public ApplicationPoolRecycle()
        {
            InitializeComponent();
            // GetType() returns the runtime type, so TypeName is "ApplicationPoolRecycle" here and
            // would be a subclass's own name if one were created.
            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public string Password
        {
            get;
            set;
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public string UserName
        {
            get;
            set;
        }


        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public string ApplicationPoolName
        {
            get;
            set;
        }

    }
}
