/*
 * Defines a file-system activity that reads a file's version. The settings and the designer come
 * from FileSystem; this class only adds its name, description and TypeName.
 */
using System.Workflow.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.ComponentModel;


namespace ActivityLibrary
{
    [Designer(typeof(FileSystemDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(FileVersion), "Resources.readfile.png")]
    public class FileVersion : FileSystem
    {
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "FileVersion";
            this.Description = "Get the file version";
        }

        public FileVersion()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }
    }
}
