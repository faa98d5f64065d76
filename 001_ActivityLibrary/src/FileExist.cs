/*
 * A FileSystem activity variant for checking whether a file exists. It adds no members and only
 * sets its name, description, toolbox image and type name.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Classes;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    [Designer(typeof(FileSystemDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(FileExist), "Resources.file.png")]
    public class FileExist : FileSystem
    {
        #region constructors
        private void InitializeComponent()
        {
            this.Name = "FileExist";
            this.Description= "Check if the specified file exists";
        }

        public FileExist()
        {
            InitializeComponent();
            // Taken from the runtime type, so a subclass reports its own name.
            TypeName = this.GetType().Name;
        }
        #endregion
    }
}
