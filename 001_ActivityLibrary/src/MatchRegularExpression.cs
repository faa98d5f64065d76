using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Forms;
using ActivityLibraryCommonUiInfrastructure.EventArguments;
using ActivityLibrary;

namespace ActivityLibrary
{
    /// <summary>
    /// MatchRegularExpression designer properties
    /// </summary>
    [ToolboxBitmap(typeof(MatchRegularExpression), "Resources.file.png")]
    [Designer(typeof(MatchRegularExpressionDesigner), typeof(IDesigner))]
    public class MatchRegularExpression : BaseActivityWithTimeout
    {
        /// <summary>
        /// MatchRegularExpression initialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "MatchRegularExpression";
            this.Description = "Returns all matches of a regular expression on a specified text";
        }

        /// <summary>
        /// Defaults to a 60 second timeout; the text and pattern start out null until set.
        /// </summary>
        public MatchRegularExpression()
        {
            InitializeComponent();

            TypeName = GetType().Name;

            // Set after InitializeComponent, which does not touch the timeout.
            TimeInSeconds = 60;
        }

        /// <summary>
        /// The match text on which the search will be apllied
        /// </summary>
        public string MatchText { get; set; }

        /// <summary>
        /// The reqular expression that will search the text
        /// </summary>
        public string MatchFormula { get; set; }
    }
}
