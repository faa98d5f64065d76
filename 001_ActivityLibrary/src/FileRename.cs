/*
 * Holds the settings of a workflow activity that renames a file on a host: the host, the user name
 * and password, the directory path, and the current and new file names. The host is stored both as
 * an id and as a name. Setting either one fills in the other through a DAL lookup. Ids -1 and -2
 * are reserved markers: -1 stands for the "%hostname%" placeholder, and -2 for a name whose lookup
 * returned -1.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(FileRename), "Resources.file.png")]
    [Designer(typeof(FileRenameTheme), typeof(IDesigner))]
    public class FileRename : BaseActivity
    {
        /// <summary>
        /// Host id, where -1 means the "%hostname%" placeholder and -2 means a name the id lookup
        /// did not resolve.
        /// </summary>
        private int srcHostId;
        private string srcHostName;

        /// <summary>
        /// This method is designer generated and its contents may be modified by the designer.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            this.Name = "FileRename";
            this.TypeName = this.GetType().Name;
            this.Description = "Rename a file";
        }

        public FileRename()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        public int HostId
        {
            get { return this.srcHostId; }
            set
            {
                this.srcHostId = value;
                using (DAL dalLayer = new DAL(1))
                {
                    // Ids -1 and -2 skip the lookup, so the name set earlier is kept; any other id
                    // replaces the name with the one GetHostName returns.
                    if (this.srcHostId != -1 && this.srcHostId != -2)
                        this.srcHostName = dalLayer.GetHostName(this.srcHostId);
                }
            }
        }

        [Browsable(false)]
        public string HostName
        {
            get { return this.srcHostName; }
            set
            {
                this.srcHostName = value;
                // Matching ignores case, so "%Hostname%" and "%HOSTNAME%" both give id -1; a null
                // name throws at ToLower before any lookup.
                switch (this.srcHostName.ToLower())
                {
                    case "%hostname%":
                        this.srcHostId = -1;
                        break;
                    default:
                        using (DAL dalLayer = new DAL(1))
                        {
                            this.srcHostId = dalLayer.GetHostId(this.srcHostName);
                            // A lookup result of -1 becomes -2, so an unresolved name is never
                            // mistaken for the placeholder id.
                            if (this.srcHostId == -1)
                                this.srcHostId = -2;
                        }
                        break;
                }
            }
        }

        [Browsable(false)]
        public string UserName { get; set; }

        [Browsable(false)]
        public string Password { get; set; }

        [Browsable(false)]
        public string Path { get; set; }
        [Browsable(false)]
        public string FileName { get; set; }
        [Browsable(false)]
        public string NewFileName { get; set; }
    }
}
