/*
 * Stores the id of a condition chosen from a list and resolves its display name. Setting
 * ConditionId to a positive value looks up the name through the DAL at once. Zero or negative
 * values, including the default -1, leave the previous name unchanged.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Classes;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(Condition), "Resources.executor.png")]
    [Designer(typeof(ConditionDesigner), typeof(IDesigner))]
    public class Condition : BaseActivity
	{
        private void InitializeComponent()
        {
            this.Name = "Condition";
            this.Description = "Select condition from the specified list.";
        }

        /// <summary>
        /// -1 means nothing is selected, and the setter skips the lookup for it.
        /// </summary>
        private int conditionId = -1;

        [Browsable(false)]
        public int ConditionId
        {
            get { return conditionId; }
            set 
            { 
                conditionId = value;
                if (conditionId > 0)
                {
                    // A new DAL is built on every positive assignment, so each set performs its
                    // own lookup.
                    DAL dalImpl = new DAL(1);
                    conditionName = dalImpl.GetConditionName(conditionId);
                }
            }
        }

        /// <summary>
        /// ConditionName has no setter and changes only through ConditionId.
        /// </summary>
        string conditionName = string.Empty;
        
        [Browsable(false)]
        public string ConditionName
        {
            get
            {
                return conditionName;
            }
        }

        #region Constructors


        public Condition()
		{
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        
        #endregion
    }
}
