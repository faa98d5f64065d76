/*
 * A FileSystem activity variant with no members of its own. It only sets its name, description,
 * toolbox image and type name, and it shares FileSystemDesigner with FileExist.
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
    [ToolboxBitmap(typeof(FileCreatedDate), "Resources.readfile.png")]
    public class FileCreatedDate : FileSystem
    {
        #region constructors
        public FileCreatedDate()
        {
            InitializeComponent();
            // Set after InitializeComponent, from the runtime type.
            TypeName = this.GetType().Name;
        }
        private void InitializeComponent()
        {
            this.Name = "FileCreatedDate";
            this.Description= "Get the file created date";
        }
        #endregion
    }
}
