/*
 * Toolbox activity that shows the status of a selected service. It sets only its default name,
 * description and type name. The Service base class holds the rest, and ServiceDesigner draws and
 * edits it.
 */
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Drawing.Design;
using System.ServiceProcess;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(ServiceStatus), "Resources.runSQL.png")]
    [Designer(typeof(ServiceDesigner), typeof(IDesigner))]
    public class ServiceStatus : Service
    {
        /// <summary>
        /// ctor
        /// </summary>
        public ServiceStatus()
        {
            InitializeComponent();
            // TypeName comes from the runtime type, so it matches the class name.
            TypeName = this.GetType().Name;
        }


        #region Activity overrides

        private void InitializeComponent()
        {
            this.Name = "ServiceStatus";
            this.Description = "Display the status of the selected service";
        }

        #endregion
    }
}
