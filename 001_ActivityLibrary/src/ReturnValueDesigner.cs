using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the ReturnValue activity: the base box; a double click opens FormReturnValue.
    /// </summary>
    public class ReturnValueDesigner : BaseDesigner
    {
        private ReturnValue parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (ReturnValue)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormReturnValue form = new FormReturnValue(parentActivity, this))
            {
                form.ShowDialog();
            }
            Invalidate();
        }
    }
}
