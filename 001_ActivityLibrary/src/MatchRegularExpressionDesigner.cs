using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the MatchRegularExpression activity: the base box; a double click opens its properties.
    /// </summary>
    public class MatchRegularExpressionDesigner : BaseDesigner
    {
        private MatchRegularExpression parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (MatchRegularExpression)activity;
        }
    }
}
