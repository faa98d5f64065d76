/*
 * Holds the settings for a folder-creation activity: a host, credentials and a path. The host can
 * be set by id or by name, and each setter looks up the other through DAL so both fields stay in
 * step. -1 marks the %hostname% placeholder and -2 marks a name with no match.
 */
namespace ActivityLibrary
{
    using System;
    using System.Drawing;
    using System.ComponentModel;
    using System.ComponentModel.Design;
    using System.Diagnostics;


    [ToolboxBitmap(typeof(ActivityLibrary.FolderCreate), "Resources.file.png")]
    [Designer(typeof(FolderCreateTheme), typeof(IDesigner))]
    public class FolderCreate : BaseActivity
    {
        private int srcHostId = 0;
        private string srcHostName;

        [DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "FolderCreate";
            this.TypeName = this.GetType().Name;
            this.Description = "Create a folder";
        }

        public FolderCreate()
        {
            this.InitializeComponent();
        }

        [Browsable(false)]
        public int HostId
        {
            get { return srcHostId; }
            // The ids -1 and -2 are markers, not database ids, so the name lookup is skipped and
            // the current name is kept.
            set
            {
                srcHostId = value;
                using (DAL dal = new DAL(1))
                {
                    if (srcHostId != -1 && srcHostId != -2)
                        srcHostName = dal.GetHostName(srcHostId);
                }
            }
        }

        [Browsable(false)]
        public string HostName
        {
            get { return srcHostName; }
            set
            {
                srcHostName = value;
                // ToLower makes the placeholder match case-insensitive; a null name throws here.
                switch (srcHostName.ToLower())
                {
                    case @"%hostname%":
                        srcHostId = -1;
                        break;
                    default:
                        using (DAL dal = new DAL(1))
                        {
                            srcHostId = dal.GetHostId(srcHostName);
                            // A failed lookup returns -1, which is remapped to -2 so it isn't
                            // taken for the placeholder. For example, an unknown name stores -2
                            // and keeps the name.
                            if (srcHostId == -1)
                            {
                                srcHostId = -2;
                            }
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
    }
}
