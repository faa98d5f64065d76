using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the IsAlertHtml activity: the base box; a double click opens its properties.
    /// </summary>
    public class IsAlertHtmlDesigner : BaseDesigner
    {
        private IsAlertHtml parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (IsAlertHtml)activity;
        }
    }
}
