using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the IISStart activity: the base box; a double click opens FormIISStart.
    /// </summary>
    public class IISStartDesigner : BaseDesigner
    {
        private IISStart parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (IISStart)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormIISStart form = new FormIISStart(parentActivity, this))
            {
                form.selectedHostName = parentActivity.HostName;
                form.selectedUserName = parentActivity.UserName;
                form.selectedPassword = parentActivity.Password;
                ShowForm(form);
            }
        }
    }
}
