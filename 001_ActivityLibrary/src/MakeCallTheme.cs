using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the StartIVRSession activity: the base box; a double click opens FormIVRMakeCall.
    /// </summary>
    public class MakeCallTheme : BaseDesigner
    {
        private StartIVRSession parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (StartIVRSession)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormIVRMakeCall form = new Forms.FormIVRMakeCall(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
