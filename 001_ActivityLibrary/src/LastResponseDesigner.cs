using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the LastResponse activity: the base box; a double click opens its properties.
    /// </summary>
    public class LastResponseDesigner : BaseDesigner
    {
        private LastResponse parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (LastResponse)activity;
        }
    }
}
