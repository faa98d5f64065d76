/*
 * Declares a create-event activity that holds four text settings: source, destination, subject and
 * body.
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
using CommonUiInfrastructure.BackEndLogic;
using Infragistics.Win;
using CommonUiInfrastructure.Constants;
using System.Messaging;
using System.Net.Mail;
using ActivityLibraryCommonUiInfrastructure;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(NewEvent), "Resources.plus.png")]
    [Designer(typeof(NewEventDesigner), typeof(IDesigner))]
    public class NewEvent : BaseActivity
    {
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "NewEvent";
            this.Description = "Create new event";
        }

        public NewEvent()
        {
            InitializeComponent();
            // Taken from the runtime type after InitializeComponent has run.
            TypeName = GetType().Name.ToString();
        }


        #region Properties

        /// <summary>
        /// Unlike the other activities' settings here, these four have no Browsable(false), so they
        /// appear in the property grid. None has a default, so each starts as null.
        /// </summary>
        public string Source { get; set; }

        public string Destination { get; set; }

        public string Subject { get; set; }

        public string Body { get; set; }


        #endregion
    }
}
