/*
 * Activity class that holds only data for the virtual-directory step its Description names. It
 * stores credentials, site and directory names, a content path and source, access flags, redirect
 * options, and application and pool settings, all as plain auto-properties.
 * CreateVirtualDirectoryDesigner draws it, and host and timeout support come from its base class.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    [Designer(typeof(CreateVirtualDirectoryDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(CreateVirtualDirectory), "Resources.executor.png")]
    public class CreateVirtualDirectory : BaseActivityWithHostAndTimeout
    {
        public CreateVirtualDirectory()
        {
            InitializeComponent();
            this.TypeName = this.GetType().Name;
            // The 60-second default is set after InitializeComponent, so a new activity always
            // starts with it.
            this.TimeInSeconds = 60;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "CreateVirtualDirectory";
            this.Description = "Create a Virtual Directory in an IIS Web site";
        }

        /// <summary>
        /// Every property here is hidden from the property grid with Browsable(false), so none is
        /// edited there.
        /// </summary>
        [Browsable(false)]
        public string Password { get; set; }

        [Browsable(false)]
        public string UserName { get; set; }

        [Browsable(false)]
        public string WebsiteName { get; set; }

        [Browsable(false)]
        public string VDName { get; set; }

        [Browsable(false)]
        public int ContentSource { get; set; }

        [Browsable(false)]
        public string VDPath { get; set; }

        [Browsable(false)]
        public bool IsRead { get; set; }

        [Browsable(false)]
        public bool IsWrite { get; set; }

        [Browsable(false)]
        public bool IsBrowseDir { get; set; }

        [Browsable(false)]
        public string RedirectURL { get; set; }

        [Browsable(false)]
        public bool IsRedirExact { get; set; }

        [Browsable(false)]
        public bool IsRedirChild { get; set; }

        [Browsable(false)]
        public bool IsRedirPermanent { get; set; }

        [Browsable(false)]
        public string RedirectURLWithParams { get; set; }

        [Browsable(false)]
        public bool IsScripts { get; set; }

        [Browsable(false)]
        public bool IsExecutables { get; set; }

        [Browsable(false)]
        public bool IsCreateApplication { get; set; }

        [Browsable(false)]
        public string ApplicationName { get; set; }

        [Browsable(false)]
        public bool IsCustomAppPool { get; set; }

        [Browsable(false)]
        public string AppPoolName { get; set; }
    }
}
