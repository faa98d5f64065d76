using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the UpdateIncidentEvent activity: the base box; a double click opens FormUpdateIncidentEvent.
    /// </summary>
    public class UpdateIncidentEventDesigner : BaseDesigner
    {
        private UpdateIncidentEvent parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (UpdateIncidentEvent)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormUpdateIncidentEvent form = new Forms.FormUpdateIncidentEvent(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
