using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the FolderRename activity: the base box; a double click opens FormFolderRename.
    /// </summary>
    public class FolderRenameTheme : BaseDesigner
    {
        private FolderRename parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (FolderRename)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormFolderRename form = new Forms.FormFolderRename(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
