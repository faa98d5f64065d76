using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the GetWindowEventLogs activity: the base box; a double click opens FormGetWindowEventLogs.
    /// </summary>
    public class GetWindowEventLogsDesigner : BaseDesigner
    {
        private GetWindowEventLogs parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (GetWindowEventLogs)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormGetWindowEventLogs form = new FormGetWindowEventLogs(parentActivity))
            {
                ShowForm(form);
            }
        }
    }
}
