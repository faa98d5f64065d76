// Stand-in for Infragistics UltraTrackBar (Infragistics.Win.UltraWinEditors): the padding 002's track bar sets.
using System.Drawing;

namespace Infragistics.Win.UltraWinEditors
{
    public partial class UltraTrackBar
    {
        public new Size Padding
        {
            get { return new Size(base.Padding.Left, base.Padding.Top); }
            set { base.Padding = new System.Windows.Forms.Padding(value.Width, value.Height, value.Width, value.Height); }
        }
    }
}
