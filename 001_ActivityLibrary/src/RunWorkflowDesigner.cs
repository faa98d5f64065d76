using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the RunWorkflow activity: the base box; a double click opens its properties.
    /// </summary>
    public class RunWorkflowDesigner : BaseDesigner
    {
        private RunWorkflow parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (RunWorkflow)activity;
        }
    }
}
