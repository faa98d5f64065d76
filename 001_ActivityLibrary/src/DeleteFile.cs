/*
 * Defines a file-system activity that deletes a file. The settings and the designer come from
 * FileSystem; this class only sets its name, description and TypeName.
 */
using System.Workflow.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.ComponentModel;

namespace ActivityLibrary
{
    [Designer(typeof(FileSystemDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(DeleteFile), "Resources.file_delete.png")]
    public class DeleteFile : FileSystem
    {
        
        public DeleteFile()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "DeleteFile";
            this.Description = "Delete the specified file";
        }
    }
}
