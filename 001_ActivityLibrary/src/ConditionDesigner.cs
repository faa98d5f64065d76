using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the Condition activity: the base box; a double click opens its properties.
    /// </summary>
    public class ConditionDesigner : BaseDesigner
    {
        private Condition parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (Condition)activity;
        }
    }
}
