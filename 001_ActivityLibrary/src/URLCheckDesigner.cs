using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the URLCheck activity: the base box; a double click opens its properties.
    /// </summary>
    public class URLCheckDesigner : BaseDesigner
    {
        private URLCheck parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (URLCheck)activity;
        }
    }
}
