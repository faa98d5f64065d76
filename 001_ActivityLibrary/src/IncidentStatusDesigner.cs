using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the IncidentStatus activity: the base box; a double click opens its properties.
    /// </summary>
    public class IncidentStatusDesigner : BaseDesigner
    {
        private IncidentStatus parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (IncidentStatus)activity;
        }
    }
}
