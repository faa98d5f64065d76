/*
 * A RegistryAction that reads from the registry; it adds only its designer, toolbox icon, name and
 * description to the inherited behavior.
 */
using System.Windows.Forms;
using ActivityLibrary.Common;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Drawing;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(RegistryQuery), "Resources.registryQuery.png")]
    [Designer(typeof(RegistryQueryDesigner), typeof(IDesigner))]
    public class RegistryQuery : RegistryAction
    {
        public RegistryQuery()
        {
            InitializeComponent();

            // GetType gives the runtime class name.
            TypeName = this.GetType().Name;
        }

        private void InitializeComponent()
        {
            this.Name = "RegistryQuery";
            Description = "Query the registry";
        }
    }
}
