using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the Executor activity: the base box; a double click opens FormExecutor.
    /// </summary>
    public class ExecutorDesigner : BaseDesigner
    {
        private Executor parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (Executor)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormExecutor form = new FormExecutor(parentActivity, this))
            {
                ShowForm(form);
            }
        }
    }
}
