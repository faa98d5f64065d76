using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ServerAction activity: the base box; a double click opens its properties.
    /// </summary>
    public class ServerActionDesigner : BaseDesigner
    {
        private ServerAction parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ServerAction)activity;
        }
    }
}
