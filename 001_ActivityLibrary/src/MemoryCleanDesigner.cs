using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the MemoryClean activity: the base box; a double click opens FormMemoryClean.
    /// </summary>
    public class MemoryCleanDesigner : BaseDesigner
    {
        private MemoryClean parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (MemoryClean)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormMemoryClean form = new FormMemoryClean(parentActivity, this))
            {
                form.selectedVariableName = parentActivity.VariableName;
                form.selectedScope = parentActivity.VariableScope.ToString();
                ShowForm(form);
            }
        }
    }
}
