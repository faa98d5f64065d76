using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the Ping activity: the base box; a double click opens FormPing.
    /// </summary>
    public class PingDesigner : BaseDesigner
    {
        private Ping parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (Ping)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormPing form = new FormPing(parentActivity, this))
            {
                form.selectedHost = parentActivity.HostName;
                ShowForm(form);
            }
        }
    }
}
