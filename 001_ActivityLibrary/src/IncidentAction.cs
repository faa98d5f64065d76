/*
 * Base for incident actions; unlike BaseActivity, these count as valid from creation.
 */
using System.Workflow.ComponentModel;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    public class IncidentAction : BaseActivity
    {
        public IncidentAction()
        {
	        InitializeComponent();
            // Runs after BaseActivity's constructor has set IsValid to false.
            IsValid = true;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "IncidentAction";
        }
       
    }
}
