/*
 * A workflow activity that runs an existing workflow, chosen by ID. It keeps the workflow's name,
 * looked up through DAL, and whether the workflow runs in the background. All three properties are
 * hidden from the property grid.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Diagnostics;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Xml.Serialization;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(RunWorkflow), "Resources.runWorkflow.png")]
    [Designer(typeof(RunWorkflowDesigner), typeof(IDesigner))]
    public class RunWorkflow : BaseActivity
    {
        #region CTOR

        public RunWorkflow()
        {
            InitializeComponent();
            // TypeName takes the runtime type name, so a subclass records its own name.
            TypeName = this.GetType().Name;
        }
        #endregion

        private int _workflowID;
        private string _workflowName;

        #region Properties

        [Browsable(false)]
        public int WorkflowID
        {
            get { return _workflowID; }
            set 
            { 
                _workflowID = value;
                // The name is looked up only for a positive ID. Zero or a negative ID keeps
                // whatever name was held before.
                if (_workflowID > 0)
                {
                    DAL dal = new DAL(1);
                    _workflowName = dal.GetWorkflowName(_workflowID);
                }
            }
        }

        [Browsable(false)]
        public string WorkflowName
        {
            get { return _workflowName; }
        }

        [Browsable(false)]
        public bool RunInBackground { get; set; }
        #endregion

        #region Designer generated code

        [DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Run an existing workflow";
            this.Name = "RunWorkflow";
        }

        #endregion
    }
}
