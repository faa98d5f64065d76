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
                ShowForm(form);
            }
        }
    }
}
