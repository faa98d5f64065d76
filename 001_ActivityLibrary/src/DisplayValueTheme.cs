using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the DisplayValue activity: the base box; a double click opens its properties.
    /// </summary>
    public class DisplayValueTheme : BaseDesigner
    {
        private DisplayValue parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (DisplayValue)activity;
        }
    }
}
