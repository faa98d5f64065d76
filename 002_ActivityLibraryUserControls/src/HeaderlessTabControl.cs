using System.Drawing;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// A tab control whose tab headers can be hidden, so the code switches pages.
    /// </summary>
    public class HeaderlessTabControl : TabControl
    {
        private bool showTabs = true;

        public bool ShowTabs
        {
            get { return showTabs; }
            set
            {
                showTabs = value;
                Appearance = value ? TabAppearance.Normal : TabAppearance.FlatButtons;
                ItemSize = value ? Size.Empty : new Size(0, 1);
                SizeMode = value ? TabSizeMode.Normal : TabSizeMode.Fixed;
            }
        }
    }
}
