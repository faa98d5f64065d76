// Stand-in for Infragistics' UltraComboEditor (not part of the product): a combo takes a transparent back colour,
// as the console's designers give it (NewMessages' channel box), like the stand-in's text editor.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public partial class UltraComboEditor
    {
        public override Color BackColor
        {
            get { return base.BackColor; }
            set { SetStyle(ControlStyles.SupportsTransparentBackColor, true); base.BackColor = value; }
        }
    }
}
