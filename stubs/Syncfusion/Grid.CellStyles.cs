// Stand-in for Syncfusion Essential Grid (commercial, can't be had here): the members of its cell style, font,
// border and brush that the grid web control (052) reads.
using System.Drawing;

namespace Syncfusion.Drawing
{
    public enum BrushStyle { Solid, Gradient, Pattern }

    public partial class BrushInfo
    {
        public BrushStyle Style { get { return GradientStyle == GradientStyle.None ? BrushStyle.Solid : BrushStyle.Gradient; } }
    }
}

namespace Syncfusion.Windows.Forms.Grid
{
    public partial class GridStyleInfo
    {
        /// <summary>Which cell the style is for.</summary>
        public object Identity { get; set; }
    }

    public partial class GridFontInfo
    {
        public bool Italic { get; set; }
        public bool Underline { get; set; }
        public bool Strikeout { get; set; }
    }

    public partial class GridBorder
    {
        public Color Color { get; set; }
    }
}
