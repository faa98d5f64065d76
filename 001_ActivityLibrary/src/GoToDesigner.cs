using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the GoTo activity: the base box; a double click opens its properties.
    /// </summary>
    public class GoToDesigner : BaseDesigner
    {
        private GoTo parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (GoTo)activity;
        }
    }
}
