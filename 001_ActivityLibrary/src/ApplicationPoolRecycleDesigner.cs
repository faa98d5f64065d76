using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ApplicationPoolRecycle activity: the base box; a double click opens FormApplicationPoolRecycle.
    /// </summary>
    public class ApplicationPoolRecycleDesigner : BaseDesigner
    {
        private ApplicationPoolRecycle parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ApplicationPoolRecycle)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormApplicationPoolRecycle form = new FormApplicationPoolRecycle(parentActivity))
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
