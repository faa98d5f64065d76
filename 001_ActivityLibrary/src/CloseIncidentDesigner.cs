using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the CloseIncident activity: the base box; a double click opens its properties.
    /// </summary>
    public class CloseIncidentDesigner : BaseDesigner
    {
        private CloseIncident parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (CloseIncident)activity;
        }
    }
}
