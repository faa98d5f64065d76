using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the FileCopy activity: the base box; a double click opens FormFileCopy.
    /// </summary>
    public class FileCopyTheme : BaseDesigner
    {
        private FileCopy parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (FileCopy)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormFileCopy form = new Forms.FormFileCopy(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
