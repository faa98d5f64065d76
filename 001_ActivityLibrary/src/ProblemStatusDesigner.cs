using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ProblemStatus activity: the base box; a double click opens FormProblemStatus.
    /// </summary>
    public class ProblemStatusDesigner : BaseDesigner
    {
        private ProblemStatus parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ProblemStatus)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormProblemStatus form = new FormProblemStatus(parentActivity, this))
            {
                // 0 means no problem was chosen yet, so the list stays empty as before.
                if (parentActivity.ProblemId != 0)
                    form.selectedProblemId = parentActivity.ProblemId;
                ShowForm(form);
            }
        }
    }
}
