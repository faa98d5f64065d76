using System;
using System.Web.UI;
using Syncfusion.Runtime.Serialization;
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Represents an object with <see cref="Syncfusion.Web.UI.WebControls.Grid.GridTable.RowHeight"/> property
    /// </summary>
    /// <remarks>Introduced with Syncfusion.Grid.Windows assembly Version 5.4.0.9 . </remarks>
    public interface IGridRowHeight
    {
        /// <summary>
        /// Returns true if object supports the RowHeight property.
        /// </summary>
        /// <returns></returns>
        bool SupportsRowHeight();

        /// <summary>
        /// Gets or sets the height of the row.
        /// </summary>
        /// <value>The height of the row.</value>
        int RowHeight { get; set; }

        /// <summary>
        /// Gets a value indicating whether <see cref="IGridRowHeight.RowHeight"/> should be
        /// serialized.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if <see cref="IGridRowHeight.RowHeight"/> should be serialized; otherwise,
        /// <c>false</c>.
        /// </value>
        bool HasRowHeight { get; }

    }

    /// <summary>
    /// Classes that implement the Option interface. 
    /// Each option group own a instance of the engine
    /// </summary>
    internal interface IOptionsOwner
    {
        /// <summary>
        /// The options changed.
        /// </summary>
        void OnOptionsChanged();

        /// <summary>
        /// Call this method to recreate the list.
        /// </summary>
        void ResetRowListCreated();
    }

    /// <summary>
    /// Represents an object that exposes a property for disabling/enabling
    /// paging from the user interface.
    /// </summary>
    public interface IPagingContainer
    {
        /// <summary>
        /// Represents the maximum number of rows that can be displayed
        /// on a grid with an optimized paging model.
        /// </summary>
        int MaximumRows { get;}

        /// <summary>
        /// Represents the start index of row for which data need to be loaded.
        /// </summary>
        int StartRowIndex { get; }

        /// <summary>
        /// Specifies whether paging on demand [data is loaded when a data page is requested]
        /// is enabled or not.
        /// </summary>
        bool IsPagingOnDemand { get; set; }

        /// <summary>
        /// Get the whether editing is enabled/disabled for the grid.
        /// </summary>
        bool IsEditing { get;}

        /// <summary>
        /// Sets the information required to display proper data in the grid.
        /// </summary>
        /// <param name="startRowIndex">Starting row index of current page.</param>
        /// <param name="maximumRows">Maximum number of rows to be displayed in the page.</param>
        /// <param name="databind">Specifies whether to databind the grid or not.
        /// Databind need not be called all the time.</param>
        void SetPagingParameters(int startRowIndex, int maximumRows, bool databind);

        /// <summary>
        /// Sets the parameters required for automatically switching the resource (.aspx) depending upon
        /// the Command specified (new/edit/insert/delete).
        /// </summary>
        /// <param name="editType">Command (new/edit/insert/delete)</param>
        void SetEditingParameters(string editType);

        /// <summary>
        /// To notify container that total number of rows is now available.
        /// </summary>
        event EventHandler<GridPagerEventArgs> TotalRowCountAvailable;

        /// <summary>
        /// Event to notify container about the loaded data
        /// </summary>
        event EventHandler<GridPagerOnDemandDataSourceLoadArgs> OnDemandDataSourceLoad;

        /// <summary>
        /// Event to notify container that row count is needed.
        /// </summary>
        event EventHandler<GridPagerOnDemandTotalRowCountArgs> OnDemandTotalRowCount;
    }

    /// <summary>
    /// Interface implemented by class owning a grid IPropertiesCollection
    /// </summary>
    internal interface IPropertiesCollectionOwner
    {
        /// <summary>
        /// Must be implemented to be notified that a IPropertiesCollection
        /// has changed. This method is generaly called by the
        /// Changed event of a IPropertiesCollection.
        /// </summary>
        void OnPropertiesCollectionChanged();
    }

    /// <summary>
    /// Represents an interface for classes owning images.
    /// </summary>
    /// <remarks>Introduced with Syncfusion.Grid.Windows assembly Version 7.3.0.11. </remarks>
    internal interface IImagePropertiesOwner : IPropertiesCollectionOwner
    {
        /// <summary>
        /// Must be implemented to return the full filename for for files in the
        /// <see cref="ImageFilesPath"/>.
        /// </summary>
        /// <param name="filename">The filename.</param>
        /// <returns>The resolved image files path.</returns>
        string GetResolvedImageFilesPath(string filename);

        /// <summary>
        /// Gets the image files path used by the control.
        /// </summary>
        String ImageFilesPath { get; }
    }
}
