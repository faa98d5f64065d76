/*
 * Describes a run-a-program activity with a host and a timeout, whose Command and CommandNumber
 * properties are kept paired through DAL(1) lookups. Assigning either one stores it and then
 * writes the other's backing field directly, so the two setters never call each other. The
 * remaining settings are plain stored values hidden from the property grid.
 */
using System.Data.SqlClient;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Workflow.Runtime;
using ActivityLibrary.Themes;
using CommonUiInfrastructure;
using CommonUiInfrastructure.BackEndLogic;
using System.Diagnostics;
using System.Windows.Forms;
using ActivityLibraryCommonUiInfrastructure;
using Infragistics.Win;
using System.ServiceProcess;
using System.Messaging;
using System.Net.Mail;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(Executor), "Resources.executor.png")]
    [Designer(typeof(ExecutorDesigner), typeof(IDesigner))]
    public class Executor : BaseActivityWithHostAndTimeout
    {
        #region Private Members ...

        /// <summary>
        /// These start at -1 and an empty string, which are the values the setters skip when
        /// looking up the other half of the pair.
        /// </summary>
        private int _commandNumber = -1;
        private int _hostId = -1;
        private string _command = string.Empty;

        #endregion Private Members ...

        #region Public Methods ...

        public Executor()
        {
            InitializeComponent();
            this.Continue = false;
            TypeName = GetType().Name.ToString();
            TimeInSeconds = 60; //set default to 1 minute
       }

        #endregion Public Methods ...

        #region Properties ...

        [Browsable(false)]
        public string Arguments { get; set; }

        [Browsable(false)]
        public string Command
        {
            get
            {
                return _command;
            }
            set
            {
                _command = value;
                // A null or empty name leaves _commandNumber at its earlier value, so clearing
                // Command does not reset the number.
                if (!string.IsNullOrEmpty(value))
                    _commandNumber = new DAL(1).GetCommandNumber(value);
            }
        }

        [Browsable(false)]
        public int CommandNumber
        {
            get
                {
                    return _commandNumber;
                }
            set
            {
                _commandNumber = value;
                // For example, CommandNumber = 3 stores 3 and replaces _command with the looked-up
                // name, while CommandNumber = -1 stores -1 but keeps the old name.
                if (_commandNumber >= 0)
                    _command = new DAL(1).GetCommandName(_commandNumber);
            }
        }

        [Browsable(false)]
        public bool Continue { get; set; }

        [Browsable(false)]
        public string Password { get; set; }

        [Browsable(false)]
        public string UserName { get; set; }

        #endregion Properties ...

        #region Private Methods

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Run an execution file";
            this.Name = "Executor";
        }

        #endregion Private Methods
    }
}
