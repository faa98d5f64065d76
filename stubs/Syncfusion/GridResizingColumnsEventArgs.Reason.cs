// Stand-in for Syncfusion Essential Grid (not part of the product): why columns are being resized, which 042 reads.
namespace Syncfusion.Windows.Forms.Grid
{
    public enum GridResizeCellsReason { MouseDown, ColumnsDragResize, QueryAllowDragColumn }

    public partial class GridResizingColumnsEventArgs
    {
        public GridResizeCellsReason Reason { get; set; }
    }
}
