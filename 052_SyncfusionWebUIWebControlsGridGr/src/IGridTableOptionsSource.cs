using System;
using System.Web.UI;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Windows.Forms.Grid;
using System.Security.Cryptography.X509Certificates;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Represents an object that provides <see cref="GridTableOptionsStyleInfo"/> for
    /// <see cref="GridTableQueryOptionsEventArgs"/>. Ensures that this object is
    /// really the <see cref="GridTableOptionsStyleInfo"/> belonging to the currently
    /// requested table range.
    /// </summary>
    /// <remarks>Introduced with Syncfusion.Grid.Windows assembly Version 5.4.0.8 . </remarks>
    public interface IGridTableOptionsSource
    {
        /// <summary>
        /// Gets the engine.
        /// </summary>
        GridEngine Engine { get; }

        /// <summary>
        /// Returns true if the object provides a valid <see cref="GridTableOptionsStyleInfo"/> in
        /// <see cref="TableOptions"/> appropriate for all cells in the currently requested table
        /// range. Can return false if no <see cref="GridTableOptionsStyleInfo"/> is assigned or if
        /// the <see cref="GridTableOptionsStyleInfo"/> is only appropriate for rows and columns outside of
        /// the current queried table range.
        /// </summary>
        bool HasTableOptions { get; }

        /// <summary>
        /// Gets the <see cref="GridTableOptionsStyleInfo"/>.
        /// </summary>
        GridTableOptionsStyleInfo TableOptions
        {
            // The getter is read-only. Callers should check HasTableOptions first, because the
            // value may not apply to the queried range.
            get;
        }

        /// <summary>
        /// Raises the TableOptionsChanged event.
        /// </summary>
        /// <param name="e">A <see cref="GridTableOptionsChangedEventArgs"/> cancel argument.</param>
        void RaiseTableOptionsChanged(GridTableOptionsChangedEventArgs e);

        /// <summary>
        /// Raises the TableOptionsChanging event.
        /// </summary>
        /// <param name="e">A <see cref="GridTableOptionsChangedEventArgs"/> cancel argument.</param>
        void RaiseTableOptionsChanging(GridTableOptionsChangedEventArgs e);

        /// <summary>
        /// Gets the parent table options source.
        /// </summary>
        /// <returns></returns>
        IGridTableOptionsSource GetParentTableOptionsSource();
    }
}
