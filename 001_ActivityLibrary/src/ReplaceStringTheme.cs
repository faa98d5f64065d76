using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ReplaceString activity: the base box; a double click opens FormReplaceString.
    /// </summary>
    public class ReplaceStringTheme : BaseDesigner
    {
        private ReplaceString parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ReplaceString)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormReplaceString form = new Forms.FormReplaceString(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
