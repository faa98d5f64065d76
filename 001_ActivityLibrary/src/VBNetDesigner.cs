using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the VBNetCode activity: the base box; a double click opens its properties.
    /// </summary>
    internal class VBNetDesigner : CodeDesigner
    {
        private VBNetCode parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (VBNetCode)activity;
        }
    }
}
