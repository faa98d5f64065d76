/*
 * FileSystem activity with nothing beyond defaults. It sets Name, Description and TypeName, and
 * uses FileSystemDesigner with its own toolbox icon.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(FolderExist), "Resources.folderExist.png")]
    [Designer(typeof(FileSystemDesigner), typeof(IDesigner))]
    public class FolderExist : FileSystem
    {
        public FolderExist()
        {
            InitializeComponent();
            this.TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "FolderExist";
            this.Description = "Check if the specified folder exists";
        }
    }
}
