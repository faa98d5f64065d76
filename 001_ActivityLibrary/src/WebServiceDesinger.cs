using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the WebService activity: the base box; a double click opens its properties.
    /// </summary>
    public class WebServiceDesinger : BaseDesigner
    {
        private WebService parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (WebService)activity;
        }
    }
}
