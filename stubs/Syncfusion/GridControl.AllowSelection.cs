// Stand-in for the Syncfusion WinForms grid: the member 015's incident window sets (which selections the user may make).
namespace Syncfusion.Windows.Forms.Grid
{
    public partial class GridControl
    {
        public GridSelectionFlags AllowSelection { get; set; } = GridSelectionFlags.Any;
    }
}
