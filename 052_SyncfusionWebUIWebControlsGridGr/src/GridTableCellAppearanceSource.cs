using System;
using System.Drawing;
using System.Web.UI;

using Syncfusion.Windows.Forms.Grid.Grouping;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Represents an object that provides <see cref="GridTableCellAppearance"/> for
    /// <see cref="GridTableCellQueryInfoEventArgs"/>. Ensures that this object is
    /// really the <see cref="GridTableCellAppearance"/> belonging to the currently
    /// requested cell.
    /// </summary>
    /// <remarks>Introduced with Syncfusion.Grid.Windows assembly Version 5.5.0.3 . </remarks>
    public interface IGridTableCellAppearanceSource
    {
        /// <summary>
        /// Gets the <see cref="GridTableCellAppearance"/>.
        /// </summary>
        GridTableCellAppearance GetAppearance();

        /// <summary>
        /// Returns true of a <see cref="GridTableCellAppearance"/> is set. Also returns true
        /// if only one of the appearance props (like <see cref="GridTableCellAppearance.Font"/> 
        /// is set but not the appearance itself.
        /// </summary>
        /// <returns></returns>
        bool ShouldSerializeAppearance();

        /// <summary>
        /// Gets the base GridTableCellAppearance of the current cell.
        /// </summary>
        /// <returns></returns>
        GridTableCellAppearance GetBaseAppearance();

        /// <summary>
        /// Gets the engine.
        /// </summary>
        GridEngine Engine { get; }

        /// <summary>
        /// Raises the AppearanceChanged event.
        /// </summary>
        /// <param name="e">A <see cref="GridTableCellStyleInfoChangedEventArgs"/> cancel argument.</param>
        void RaiseAppearanceChanged(GridTableCellStyleInfoChangedEventArgs e);

        /// <summary>
        /// Raises the AppearanceChanging event.
        /// </summary>
        /// <param name="e">A <see cref="GridTableCellStyleInfoChangedEventArgs"/> cancel argument.</param>
        void RaiseAppearanceChanging(GridTableCellStyleInfoChangedEventArgs e);
    }
    /// <summary>
    /// Represents the interface for cell styles to cache them. Table cell renderer
    /// then calls the styles method instead of the cache.
    /// 
    /// <para>Warning: The <see cref="GridTableCellRenderer"/> does not check which
    /// displayelement the cache belongs to. It only checks for the right column. This
    /// means you can have different caches for header and body cells that share the
    /// same columns</para>
    /// </summary>
    /// <remarks>Introduced with Syncfusion.Grid.Windows assembly Version 5.5.0.3 . </remarks>
    public interface IGridTableCellStyleCache
    {
        /// <summary>
        /// Returns a GridTableCellStyleInfo for the row/column number
        /// specified. Should return null if there is no information for
        /// the column or if the cache is aware that the column belongs to
        /// another displayelement.
        /// </summary>
        GridTableCellStyleInfo GetStyleAtColumn(int colIndex);

        /// <summary>
        /// Caches node for the given rowIndex and colIndex. Do NOT clone
        /// the node, it might be shared.
        /// </summary>
        void SetStyleAtColumn(int colIndex, GridTableCellStyleInfo style);

        /// <summary>
        /// Resets the cache, removes all cached styles.
        /// </summary>
        void ResetStyles();
    }

    /// <summary>
    /// Represents an object that raises the TableCellStyleChanged event.
    /// </summary>
    [Syncfusion.Documentation.DocumentationExcludeAttribute]
    public interface IGridTableCellStyleChanged
    {
        /// <summary>
        /// Raises the TableCellStyleChanged event.
        /// </summary>
        /// <param name="e">A <see cref="GridTableCellStyleInfoEventArgs"/> argument.</param>
        void RaiseTableCellStyleChanged(GridTableCellStyleInfoEventArgs e);
    }
}
