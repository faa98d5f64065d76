using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the SendKnowledgeBase activity: the base box; a double click opens its properties.
    /// </summary>
    public class SendKnowledgeBaseDesigner : BaseDesigner
    {
        private SendKnowledgeBase parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (SendKnowledgeBase)activity;
        }
    }
}
