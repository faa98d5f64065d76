using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the UserAuthentication activity: the base box; a double click opens FormUserAuthentication.
    /// </summary>
    public class UserAuthenticationDesigner : BaseDesigner
    {
        private UserAuthentication parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (UserAuthentication)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormUserAuthentication form = new FormUserAuthentication(parentActivity, this))
            {
                form.selectedHostName = parentActivity.HostName;
                form.userName = parentActivity.UserName;
                form.password = parentActivity.Password;
                ShowForm(form);
            }
        }
    }
}
