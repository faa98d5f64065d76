using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the FunctionCalculator activity: the base box; a double click opens FormFunctionCalculator.
    /// </summary>
    public class FunctionCalculatorDesigner : BaseDesigner
    {
        private FunctionCalculator parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (FunctionCalculator)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormFunctionCalculator form = new Forms.FormFunctionCalculator(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
