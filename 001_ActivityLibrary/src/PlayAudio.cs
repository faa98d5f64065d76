/*
 * Defines an IVR audio-playback activity built on BaseActivityWithTimeout and drawn by
 * PlayAudioTheme. It marks itself as depending on a MakeCall session through
 * IMakeCallDependentActivity. The constructor sets the description, a 120-second timeout,
 * PlayInfinite = true and TypeName. All of its own properties are hidden from the property grid.
 * TemplateNumber's setter also looks up the template name through DAL and caches it for the
 * read-only TemplateName.
 */
using System;
using System.Data.SqlClient;
using System.Data.OleDb;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.Runtime;
using System.Workflow.Activities;
using System.Workflow.ComponentModel.Design;
using Microsoft.Win32;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;

using ActivityLibrary.Forms;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;


namespace ActivityLibrary
{
	[ToolboxBitmap(typeof(PlayAudio), "Resources.sendPhone.png")]
	[Designer(typeof(PlayAudioTheme), typeof(IDesigner))]
    public class PlayAudio : BaseActivityWithTimeout, IMakeCallDependentActivity
	{
        /// <summary>
        /// Backing store for TemplateNumber; it starts at 0.
        /// </summary>
        int templateNumber;
        /// <summary>
        /// Cached name for templateNumber; only the TemplateNumber setter fills it.
        /// </summary>
        string _templateName;

        /// <summary>
        /// The constructor for the PlayAudio activity.
        /// </summary>
		public PlayAudio()
		{
			InitializeComponent();
			TimeInSeconds = 120;
            PlayInfinite = true;
			TypeName = this.GetType().Name;
		}

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public string SelectedCallSessionName
        {
            get;
            set;
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public MessageTypes MessageType
        {
            get;
            set;
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public int TemplateNumber
        {
            get { return templateNumber; }
            set
            {
                this.templateNumber = value;
                // A new DAL(1) lookup runs on every assignment. If that lookup throws,
                // templateNumber has already been updated but _templateName keeps its old value.
                this._templateName = new DAL(1).GetTemplateName(value);
            }
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public string TemplateName
        {
            // Returns null until TemplateNumber has been set, since nothing else writes
            // _templateName.
            get { return _templateName; }
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public string Body
        {
            get;
            set;
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public bool WaitForPlaybackToEnd
        {
            get;
            set;
        }

        /// <summary>
        /// Obsolete.
        /// </summary>
        [Browsable(false)]
        public bool PlayInfinite
        {
            get;
            set;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            Description = "Play Audio to an IVR Call Session initiated by MakeCall activity";
        }
	}
}
