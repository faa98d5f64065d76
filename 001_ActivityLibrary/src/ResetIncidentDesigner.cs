using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ResetIncident activity: the base box; a double click opens its properties.
    /// </summary>
    public class ResetIncidentDesigner : BaseDesigner
    {
        private ResetIncident parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ResetIncident)activity;
        }
    }
}
