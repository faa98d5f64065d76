/*
 * Toolbox activity for reading a file's last accessed date. It only sets its default name and
 * description and records its type name, and it relies on FileSystem for the rest.
 * FileSystemDesigner, named in the Designer attribute, draws and edits it.
 */
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.Runtime;
using System.Workflow.Activities;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(FileAccessedDate), "Resources.readfile.png")]
    [Designer(typeof(FileSystemDesigner), typeof(IDesigner))]
    public class FileAccessedDate : FileSystem
    {
        /// <summary>
        /// ctor
        /// </summary>
        public FileAccessedDate()
        {
            InitializeComponent();
            // TypeName comes from the runtime type, so a subclass would report its own name.
            TypeName = this.GetType().Name; ;
        }

        #region Activity overrides

        private void InitializeComponent()
        {
            this.Name = "FileAccessedDate";
            this.Description = "Get file accessed date";
        }

        #endregion
    }
}
