using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the CreateVirtualDirectory activity: the base box; a double click opens FormIISCreateVirtualDirectory.
    /// </summary>
    public class CreateVirtualDirectoryDesigner : BaseDesigner
    {
        private CreateVirtualDirectory parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (CreateVirtualDirectory)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormIISCreateVirtualDirectory form = new Forms.FormIISCreateVirtualDirectory(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
