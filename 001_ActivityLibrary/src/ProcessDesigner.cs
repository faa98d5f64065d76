using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the Process activity: the base box; a double click opens FormProcess.
    /// </summary>
    public class ProcessDesigner : BaseDesigner
    {
        private Process parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (Process)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormProcess form = new FormProcess(parentActivity, this))
            {
                form.selectedProcess = parentActivity.ProcessName;
                form.selectedHostName = parentActivity.HostName;
                form.userName = parentActivity.UserName;
                form.password = parentActivity.Password;
                ShowForm(form);
            }
        }
    }
}
