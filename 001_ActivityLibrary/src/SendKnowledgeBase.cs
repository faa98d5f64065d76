/*
 * An activity that sends knowledge base data for an incident, choosing the solution either by type
 * or by name. Setting a name looks up its number through DAL, while choosing the Best type wipes
 * both name and number, so whichever of the two is assigned last wins.
 */
using ActivityLibrary.Common;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;

namespace ActivityLibrary
{
    [Designer(typeof(SendKnowledgeBaseDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(SendKnowledgeBase), "Resources.solution.png")]
    public class SendKnowledgeBase : BaseActivity
    {
	    private SolutionTypes _solutionType;

        private string _solutionName;

        public SendKnowledgeBase()
        {
            InitializeComponent();

            TypeName = this.GetType().Name;
            IsValid = true;
        }

        [Browsable(false)]
        public SolutionTypes SolutionType
        {
            get
            {
                return _solutionType;
            }
            set
            {
                _solutionType = value;
                if (_solutionType == SolutionTypes.Best)
                {
                    // Writes the field and the number directly, bypassing the SolutionName setter
                    // so no DAL lookup runs.
                    _solutionName = "";
                    SolutionNumber = 0;
                }
            }
        }

        [Browsable(false)]
        public int SolutionNumber
        {
            get;
            set;
        }

        [Browsable(false)]
        public string SolutionName
        {
            get
            {
                return _solutionName;
            }
            set
            {
                _solutionName = value;
                // Every assignment, an empty name included, triggers a fresh DAL lookup for the
                // number.
                SolutionNumber = new DAL(1).GetSolutionNumber(value);
            }
        }

        private void InitializeComponent()
        {
            this.Description = "Send incident related data from knowledge base to the assigned user.";
            this.Name = "SendKnowledgeBase";
        }
    }
}
