/*
 * Defines an activity that filters a result set held in a named variable, using a filter
 * statement. Both values are stored as strings for later use, and the activity has a one-minute
 * timeout.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;

namespace ActivityLibrary
{
    [Designer(typeof(ResultSetFilterDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(ResultSetFilter), "Resources.executor.png")]
    public class ResultSetFilter : BaseActivityWithTimeout
    {
        #region "Constructor"

        public ResultSetFilter() 
        {
            InitializeComponent();
            // Uses TimeInSeconds so that both the seconds value and Timeout are set.
            TimeInSeconds = 60;
            TypeName = this.GetType().Name;
        } 

        #endregion

        #region "Properties"

        [Browsable(false)]
        public string VariableName { get; set; }

        [Browsable(false)]
        public string FilterStatement { get; set; }
        
        #endregion

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Filter a Result Set";
        }
    }
}
