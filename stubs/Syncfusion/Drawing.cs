// Stand-in for Syncfusion Essential WinForms (commercial controls that can't be had here): brushes.
using System.Drawing;

namespace Syncfusion.Drawing
{
    public enum GradientStyle { None, Vertical, Horizontal, ForwardDiagonal, BackwardDiagonal }

    /// <summary>A solid or two-colour gradient fill; the stand-in paints its first colour.</summary>
    public partial class BrushInfo
    {
        public BrushInfo(Color color) { BackColor = color; ForeColor = color; }
        public BrushInfo(GradientStyle style, Color from, Color to) { GradientStyle = style; BackColor = from; ForeColor = to; }

        public GradientStyle GradientStyle { get; }
        public Color BackColor { get; }
        public Color ForeColor { get; }
    }
}

namespace Syncfusion.Windows.Forms
{
    public enum GridVisualStyles { SystemTheme, Office2003, Office2007, Office2007Blue, Office2007Black, Office2007Silver }
    public enum VisualStyle { Default, Office2003, Office2007 }
    public enum ButtonAppearance { Classic, ThemedOffice2007 }
    public enum ButtonAdvBorderStyle { Default, Flat, Solid }

    public partial class ButtonAdv : System.Windows.Forms.Button
    {
        public ButtonAppearance Appearance { get; set; }
        public ButtonAdvBorderStyle BorderStyleAdv { get; set; }
        public bool UseVisualStyle { get; set; }
    }
}
