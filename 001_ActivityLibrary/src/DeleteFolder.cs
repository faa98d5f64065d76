/*
 * Declares the delete-folder activity as a FileSystem subclass that shares FileSystemDesigner and
 * adds only its own name, description and type name.
 */
using System.Data.SqlClient;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Workflow.Runtime;
using System.Net.Sockets;
using System.Windows.Forms;
using ActivityLibrary.Themes;
using CommonUiInfrastructure;
using Infragistics.Win;
using ActivityLibraryCommonUiInfrastructure;
using CommonUiInfrastructure.Constants;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(DeleteFolder), "Resources.folder_delete.png")]
    [Designer(typeof(FileSystemDesigner), typeof(IDesigner))]
    public class DeleteFolder : FileSystem
    {
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "DeleteFolder";
            this.Description = "Delete the specified folder";
        }

        public DeleteFolder()
        {
            InitializeComponent();
            // Set after InitializeComponent and taken from the runtime type, so it reads
            // DeleteFolder here.
            TypeName = GetType().Name.ToString();
        }
    }
}
