using System;
using System.Windows.Forms;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Specifies the events, which can execute the sorting and filtering engine
    /// for current GridControl.
    /// </summary>
    public enum GridListChangedInsertRemoveBehavior
    {
        /// <summary>
        /// Marks to invalidate the columns before and after the inserted or removed column.
        /// Does not invalidate recordrows.
        /// </summary>
        InvalidateAll = 0,

        /// <summary>
        /// Marks to invalidate the columns before and after the inserted or removed column.
        /// Marked to invalidate all visible recordrows which have a NestedTableElement with
        /// this column. It means if the property NestedTableElement returns this column,
        /// the Grid marks CurrentCellGoOnscreen.
        /// </summary>
        InvalidateVisible = 1,

        /// <summary>
        /// Does the same like InvalidateVisible does. Additionally the Grid forces
        /// an immediate update on the changed recordrow. This means the changes
        /// are not executed asyncronously but immediately.
        /// </summary>
        ScrollWithImmediateUpdate = 2,

    }

    /// <summary>
    /// Specifies the visual representation during selection in the currentcell
    /// in list mode.
    /// </summary>
    [Flags] 
    [Serializable]
    public enum GridListBoxSelectionCurrentCellOptions
    {
        /// <summary>
        /// Initializes an empty instance of <see cref="GridListBoxSelectionCurrentCellOptions"/> class.
        /// </summary>
        None = 0,
        
        /// <summary>
        /// Marks to remove the currentcell background or border during selection.
        /// </summary>
        HideCurrentCell = 1,

        /// <summary>
        /// Marks to fill all visible selectable range cells with WhiteSmoke during selection.
        /// </summary>
        WhiteCurrentCell = 2,

        /// <summary>
        /// Marks the 8 pixels along the inner border of range cell as dirty to indicate
        /// that the range cell can be selected with the mouse in position where the cell
        /// currently is. This flag is enabled by default.
        /// </summary>
        MoveCurrentCellWithMouse = 4
    }

	/// <summary>
	/// Specifies how to change the appearance of cells during selection. Works only if 
	/// the option <see cref="GridListSelectionFlags.AlphaBlendSelectionColor"/> was set.
	/// </summary>
    [Serializable]
    public enum GridListBoxSelectionColorOptions
	{
		/// <summary>
		/// Draws the cells in standard selection color <see cref="Style.Interior.BackColor"/>.
		/// </summary>
		None = 0,

		/// <summary>
		/// Draws the cells in standard selection color <see cref="Style.Interior.BackColor"/>.
		/// </summary>
		ApplySelectionColor = 1,

		/// <summary>
		/// Draws the cells AlphaBlended with <see cref="Style.Interior.BackColor"/>.
		/// </summary>
		DrawAlphablend = 2,

		/// <summary>
		/// Uses the <see cref="GridListBoxSelectionColorCalculator"/> to invert
		/// the color of the cells.
		/// </summary>
		InvertCells = 3,
	}

    /// <summary>
    /// Defines the style of summary.
    /// </summary>
    public enum GridSummaryStyle
    {
        /// <summary>
        /// Summary row is hidden.
        /// </summary>
        Hidden,
        /// <summary>
        /// Display summaryfield in cell where grid column was.
        /// Empty summaryfields are displayed as blank spaces.
        /// </summary>
        Column,
        /// <summary>
        /// Display summaryfields which are not empty as a whole
        /// as string, fill cells to the right of the first 
        /// summaryfield.
        /// </summary>
        FillRow,
    }
}
