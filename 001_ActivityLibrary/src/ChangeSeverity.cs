/*
 * Declares a workflow activity that carries one integer severity setting, which the constructor
 * sets to its starting choice and otherwise stores as given.
 */
using System.Data.SqlClient;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using ActivityLibrary.Themes;
using CommonUiInfrastructure;
using CommonUiInfrastructure.BackEndLogic;
using Infragistics.Win;
using CommonUiInfrastructure.Constants;
using ActivityLibraryCommonUiInfrastructure;
using ActivityLibraryCommonUiInfrastructure.UserControls;
using System.Messaging;
using CommonUiInfrastructure.Logs;

using System.Runtime.Serialization.Formatters.Binary;
using System.ServiceModel;
using System.ServiceProcess;

using ActivityLibraryCommonUiInfrastructure.ActivityEventsArgs;
using ActivityLibraryUserControls.UserControls;
using ActivityLibrary.BackEndLogic;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(ChangeSeverity), "Resources.changeSeverity.png")]
    [Designer(typeof(ChangeSeverityDesigner), typeof(IDesigner))]
    public class ChangeSeverity : BaseActivity
    {
        #region Members
        #endregion Members

        #region Private Methods ...

        /// <summary>
        /// The debugger steps over this method. It only fixes the description text and the activity
        /// name, and the constructor calls it before setting any other state.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Change the severity of an incident.";
            this.Name = "ChangeSeverity";
        }

        #endregion Private Methods ...

        #region Public Methods ...

        public ChangeSeverity()
        {
            this.InitializeComponent();

            // -1 is the designer's "Increase severity" choice (-2 "Decrease severity"); a new
            // activity starts with it.
            SeverityNumber = -1;
            // GetType() returns the runtime type, so a subclass would record its own class name
            // rather than ChangeSeverity.
            this.TypeName = this.GetType().Name.ToString();
            this.IsValid = true;
            
        }

        #endregion Public Methods ...

        #region Properties ...

        /// <summary>
        /// Hidden from the property grid, and a plain auto-property with no range check, so any int
        /// is kept exactly as assigned.
        /// </summary>
        [Browsable(false)]
        public int SeverityNumber { get; set; }

        #endregion Properties ...
    }
}
