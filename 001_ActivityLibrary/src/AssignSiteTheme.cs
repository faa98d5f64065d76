using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the AssignSite activity: the base box; a double click opens FormAssignSite.
    /// </summary>
    public class AssignSiteTheme : BaseDesigner
    {
        private AssignSite parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (AssignSite)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormAssignSite form = new Forms.FormAssignSite(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
