using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the WaitForDTMF activity: the base box; a double click opens FormIVRWaitForDTMF.
    /// </summary>
    public class WaitForDTMFTheme : BaseDesigner
    {
        private WaitForDTMF parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (WaitForDTMF)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (Forms.FormIVRWaitForDTMF form = new Forms.FormIVRWaitForDTMF(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
