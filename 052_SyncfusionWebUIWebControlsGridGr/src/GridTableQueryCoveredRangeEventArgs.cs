/*
 * Extends the covered-range query event arguments with the grid table that the query concerns.
 * Both constructors pass the row and column index, plus an optional range, to the base class and
 * store the table as given.
 */
using Syncfusion.Windows.Forms;
using Syncfusion.Windows.Forms.Grid;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	public class GridTableQueryCoveredRangeEventArgs : GridQueryCoveredRangeEventArgs
	{
		private GridTable table;

		public GridTableQueryCoveredRangeEventArgs(GridTable table, int rowIndex, int colIndex)
			: base(rowIndex, colIndex)
		{
			this.table = table;
		}

		public GridTableQueryCoveredRangeEventArgs(GridTable table, int rowIndex, int colIndex, GridRangeInfo range)
			: base(rowIndex, colIndex, range)
		{
			this.table = table;
		}

		public GridTable Table
		{
			get { return this.table; }
		}
	}
}
