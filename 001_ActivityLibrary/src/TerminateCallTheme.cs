using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the TerminateCall activity: the base box; a double click opens FormIVRTerminateCall.
    /// </summary>
    public class TerminateCallTheme : BaseDesigner
    {
        private TerminateCall parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (TerminateCall)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormIVRTerminateCall form = new Forms.FormIVRTerminateCall(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
