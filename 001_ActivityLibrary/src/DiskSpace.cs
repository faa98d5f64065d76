/*
 * Device activity that adds a Path, drawn by DiskSpaceDesigner with a disks toolbox icon. The
 * constructor names it, then stores its runtime type name in TypeName.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(DiskSpace), "Resources.disks.png")]
    [Designer(typeof(DiskSpaceDesigner), typeof(IDesigner))]
    public class DiskSpace : Device
    {
        public DiskSpace()
        {
            InitializeComponent();
            this.TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "DiskSpace";
            this.Description = "Get the selected disk space inforamtion";
        }

        [Browsable(false)]
        public string Path { get; set; }
    }
}
