using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the GetOperatingSystem activity: the base box; a double click opens FormGetOS.
    /// </summary>
    public class GetOperatingSystemDesigner : BaseDesigner
    {
        private GetOperatingSystem parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (GetOperatingSystem)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormGetOS form = new FormGetOS(parentActivity, this))
            {
                form.selectedHost = parentActivity.HostName;
                form.username = parentActivity.UserName;
                form.password = parentActivity.Password;
                ShowForm(form);
            }
        }
    }
}
