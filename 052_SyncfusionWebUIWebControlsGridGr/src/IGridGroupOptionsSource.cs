using System;
using System.Web.UI;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
using Syncfusion.Windows.Forms.Grid.Grouping;
using System.Security.Cryptography.X509Certificates;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Represents an object that provides <see cref="GridGroupOptionsStyleInfo"/> for
    /// <see cref="GridTableQueryGroupOptionsEventArgs"/>. Ensures that this object is
    /// really the <see cref="GridGroupOptionsStyleInfo"/> belonging to the currently
    /// requested table range.
    /// </summary>
    /// <remarks>Introduced with Syncfusion.Grid.Windows assembly Version 5.4.0.8 . </remarks>
    public interface IGridGroupOptionsSource
    {
        /// <summary>
        /// Gets the engine.
        /// </summary>
        GridEngine Engine { get; }

        /// <summary>
        /// Returns true if the object provides a valid <see cref="GridGroupOptionsStyleInfo"/> in
        /// <see cref="GroupOptions"/> appropriate for all cells in the currently requested table
        /// range. Can return false if no <see cref="GridGroupOptionsStyleInfo"/> is assigned or if
        /// the <see cref="GridGroupOptionsStyleInfo"/> is only appropriate for rows and columns outside of
        /// the current queried table range.
        /// </summary>
        bool HasGroupOptions { get; }

        /// <summary>
        /// Gets the <see cref="GridGroupOptionsStyleInfo"/>.
        /// </summary>
        GridGroupOptionsStyleInfo GroupOptions
        {
            // The getter is read-only. Callers should check HasGroupOptions first, because the
            // value may not apply to the queried range.
            get;
        }

        /// <summary>
        /// Raises the GroupOptionsChanged event.
        /// </summary>
        /// <param name="e">A <see cref="GridGroupOptionsChangedEventArgs"/> cancel argument.</param>
        void RaiseGroupOptionsChanged(GridGroupOptionsChangedEventArgs e);

        /// <summary>
        /// Raises the GroupOptionsChanging event.
        /// </summary>
        /// <param name="e">A <see cref="GridGroupOptionsChangedEventArgs"/> cancel argument.</param>
        void RaiseGroupOptionsChanging(GridGroupOptionsChangedEventArgs e);

        /// <summary>
        /// Gets the parent group options source.
        /// </summary>
        /// <returns></returns>
        IGridGroupOptionsSource GetParentGroupOptionsSource();
    }
}
