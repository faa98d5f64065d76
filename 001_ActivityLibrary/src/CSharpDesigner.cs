using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the CSharpCode activity: the base box; a double click opens its properties.
    /// </summary>
    internal class CSharpDesigner : CodeDesigner
    {
        private CSharpCode parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (CSharpCode)activity;
        }
    }
}
