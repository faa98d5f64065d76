/*
 * Declares StartIVRSession, a Send activity drawn by MakeCallTheme, which its constructor presets
 * for an IVR call session. The presets are channel IVRCallSession, DestinationType 0, an empty
 * subject, a 60-second timeout and a MaxSessionTime of three minutes. Both of its own properties
 * are auto-properties hidden from the property grid.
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
    /// Uses the same toolbox icon as PlayAudio, together with the MakeCallTheme designer.
    /// </summary>
    [ToolboxBitmap(typeof(StartIVRSession), "Resources.sendPhone.png")]
    [Designer(typeof(MakeCallTheme), typeof(IDesigner))]
    public class StartIVRSession : Send
    {
        /// <summary>
        /// Initializes a new StartIVRSession activity.
        /// </summary>
        public StartIVRSession()
        {
            InitializeComponent();
            Channel = ActivityLibraryCommonUiInfrastructure.Enums.CommunicationChannelTypes.IVRCallSession;
            DestinationType = 0;
            Subject = "";
            TimeInSeconds = 60;
            TypeName = this.GetType().Name;
            // TimeSpan(0, 3, 0) takes hours, minutes and seconds, so the default session limit is
            // 3 minutes, or 180 seconds.
            MaxSessionTime = new TimeSpan(0, 3, 0);
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public TimeSpan MaxSessionTime { get; set; }


        /// <summary>
        /// Whether this session should be recorded.
        /// </summary>
        [Browsable(false)]
        public bool RecordSession
        {
            // The constructor does not set RecordSession, so it starts as false.
            get;
            set;
        }

        [DebuggerNonUserCode]
        private void InitializeComponent()
        {
            Description = "Start an IVR Call Session.";
        }
    }
}
