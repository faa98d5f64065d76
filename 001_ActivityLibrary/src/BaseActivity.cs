/*
 * Root of the activity hierarchy: it adds a TypeName tag and an IsValid flag to the workflow
 * Activity.
 */
using System.ComponentModel;
using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    public class BaseActivity : Activity
    {
        #region "Constructor"

        public BaseActivity() 
        {
            InitializeComponent();
            // Every activity starts invalid; Wait and IncidentAction set it true in their own
            // constructors, which run after this one.
            IsValid = false;
        }

        #endregion

        #region "Properties"

        [Browsable(false)]
        public string TypeName { get; set; }

        [Browsable(false)]
        public bool IsValid { get; set; }

        #endregion

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
        }
    }
}
