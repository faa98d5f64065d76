/*
 * Declares an activity on the host-aware base that adds a user name and a password. Both are
 * stored as given and hidden from the property grid, and the class names the same toolbox image
 * resource as Executor.
 */
using System.Data.SqlClient;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Workflow.Runtime;
using System.Windows.Forms;
using ActivityLibrary.Themes;
using CommonUiInfrastructure;
using Infragistics.Win;
using CommonUiInfrastructure.Constants;
using ActivityLibraryCommonUiInfrastructure;
using System.ServiceModel;
using System.ServiceProcess;
using System.Messaging;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(IISStart), "Resources.executor.png")]
    [Designer(typeof(IISStartDesigner), typeof(IDesigner))]
    public class IISStart : BaseActivityWithHost
    {
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "IISStart";
            this.Description = "Run an IISStart command line";
        }

        public IISStart()
        {
            InitializeComponent();
            // Taken from the runtime type, and set after InitializeComponent has named the
            // activity.
            TypeName = GetType().Name.ToString();
        }

        #region Properties ...

        [Browsable(false)]
        public string Password { get; set; }

        [Browsable(false)]
        public string UserName { get; set; }

        #endregion
    }
}
