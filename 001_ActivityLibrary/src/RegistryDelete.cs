/*
 * A RegistryAction activity for deleting the registry entry with a given key. It defines no
 * members of its own and only sets its name, description, type name, toolbox image and
 * RegistryDeleteDesigner.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Linq;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Design;
using System.Workflow.ComponentModel.Serialization;
using ActivityLibrary.Classes;
using Microsoft.Win32;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(RegistryDelete), "Resources.deleteRegistryKey.png")]
	[Designer(typeof(RegistryDeleteDesigner), typeof(IDesigner))]
    public class RegistryDelete : RegistryAction
	{
        #region Constructors
        public RegistryDelete()
        {
            InitializeComponent();
            // Set after InitializeComponent, from the runtime type, so a subclass reports its own
            // name.
            TypeName = this.GetType().Name;
        }
        #endregion

        private void InitializeComponent()
        {
            this.Name = "RegistryDelete";
            this.Description = "Delete from the registry the entry with the specified key";
        }
    }
}
