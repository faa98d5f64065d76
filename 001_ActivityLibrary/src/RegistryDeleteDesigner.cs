using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the RegistryDelete activity: the base box; a double click opens FormRegistryAction.
    /// </summary>
    public class RegistryDeleteDesigner : RegistryActionDesigner
    {
        private RegistryDelete parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (RegistryDelete)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormRegistryAction form = new FormRegistryAction(parentActivity, this))
            {
                form.selectedKey = parentActivity.RegistryKey;
                form.selectedPath = parentActivity.Path;
                form.selectedHost = parentActivity.HostName;
                form.userName = parentActivity.UserName;
                form.password = parentActivity.Password;
                ShowForm(form);
            }
        }
    }
}
