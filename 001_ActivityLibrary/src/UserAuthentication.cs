/*
 * Declares the UserAuthentication workflow activity on BaseActivityWithHost, edited through
 * UserAuthenticationDesigner. The constructor sets the default Name and Description, then sets
 * TypeName from the runtime type. Domain, UserName and Password are auto-properties with no
 * validation, hidden from the property grid, and Password is held as a plain string like the
 * others.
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
    /// Authenticates a user.
    /// </summary>
    [ToolboxBitmap(typeof(UserAuthentication), "Resources.plus.png")]
    [Designer(typeof(UserAuthenticationDesigner), typeof(IDesigner))]
    public class UserAuthentication : BaseActivityWithHost
    {
        /// <summary>
        /// Sets the defaults that the constructor relies on before TypeName is assigned.
        /// </summary>
        [DebuggerNonUserCode]
        private void InitializeComponent()
        {
            Name = "UserAuthentication";
            Description = "Authenticate user";
        }

        /// <summary>
        /// Constructor for an UserAuthentication activity.
        /// </summary>
        public UserAuthentication() 
        {
            InitializeComponent();
            // GetType().Name yields "UserAuthentication" for this class.
            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public string Domain
        {
            // Domain, like UserName and Password below, starts as null and accepts any value,
            // including an empty one.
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
        public string Password 
        { 
            get; 
            set; 
        }
    }
}
