using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the FileRename activity: the base box; a double click opens FormFileRename.
    /// </summary>
    public class FileRenameTheme : BaseDesigner
    {
        private FileRename parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (FileRename)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormFileRename form = new Forms.FormFileRename(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
