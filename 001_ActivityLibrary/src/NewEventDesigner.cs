using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the NewEvent activity: the base box; a double click opens its properties.
    /// </summary>
    public class NewEventDesigner : BaseDesigner
    {
        private NewEvent parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (NewEvent)activity;
        }
    }
}
