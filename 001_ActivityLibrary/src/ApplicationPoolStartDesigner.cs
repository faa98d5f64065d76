using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ApplicationPoolStart activity: the base box; a double click opens FormApplicationPoolStart.
    /// </summary>
    public class ApplicationPoolStartDesigner : BaseDesigner
    {
        private ApplicationPoolStart parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ApplicationPoolStart)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormApplicationPoolStart form = new FormApplicationPoolStart(parentActivity))
            {
                form.selectedHost = parentActivity.HostName;
                form.username = parentActivity.UserName;
                form.password = parentActivity.Password;
                form.poolName = parentActivity.ApplicationPoolName;
                ShowForm(form);
            }
        }
    }
}
