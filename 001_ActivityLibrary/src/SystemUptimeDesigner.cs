using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the SystemUptime activity: the base box; a double click opens FormSystemUptime.
    /// </summary>
    public class SystemUptimeDesigner : BaseDesigner
    {
        private SystemUptime parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (SystemUptime)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormSystemUptime form = new FormSystemUptime(parentActivity))
            {
                form.selectedHost = parentActivity.HostName;
                form.username = parentActivity.UserName;
                form.password = parentActivity.Password;
                ShowForm(form);
            }
        }
    }
}
