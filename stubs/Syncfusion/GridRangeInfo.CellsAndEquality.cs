// Stand-in for the grid cell range (Syncfusion.Windows.Forms.Grid): the members the grid web control (052) uses to
// lay out cells that span others.
namespace Syncfusion.Windows.Forms.Grid
{
    public partial class GridRangeInfo
    {
        /// <summary>The cells from top/left to bottom/right.</summary>
        public static GridRangeInfo Cells(int top, int left, int bottom, int right)
        {
            return new GridRangeInfo(GridRangeInfoType.Cells, top, left, bottom, right);
        }

        /// <summary>The cells from top/left, height rows down and width columns across.</summary>
        public static GridRangeInfo FromTlhw(int top, int left, int height, int width)
        {
            return Cells(top, left, top + height - 1, left + width - 1);
        }

        public int Width { get { return Right - Left + 1; } }
        public int Height { get { return Bottom - Top + 1; } }

        public override bool Equals(object obj)
        {
            GridRangeInfo r = obj as GridRangeInfo;
            return r != null && r.RangeType == RangeType && r.Top == Top && r.Left == Left && r.Bottom == Bottom && r.Right == Right;
        }

        public override int GetHashCode() { return Top ^ (Left << 8) ^ (Bottom << 16) ^ (Right << 24); }
        public static bool operator ==(GridRangeInfo a, GridRangeInfo b) { return ReferenceEquals(a, null) ? ReferenceEquals(b, null) : a.Equals(b); }
        public static bool operator !=(GridRangeInfo a, GridRangeInfo b) { return !(a == b); }
    }
}
