using System.Collections.Generic;
using Syncfusion.Grouping;
using Syncfusion.Windows.Forms.Grid;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// List control model that can also provide a Table interface for calls from the ITableProvider.
    /// </summary>
    [Syncfusion.Documentation.DocumentationExcludeAttribute]
    public class GridTableListControlModel : GridListControlModel, ITableProvider
    {
        /// <summary>
        /// Returns the <see cref="Syncfusion.Grouping.Table"/> for the List control model
        /// </summary>
        public Syncfusion.Grouping.Table GetTable()
        {
            // The data source must be a GridGroupTypedListRecordsCollection; any other source, or
            // none, yields null rather than throwing.
            GridGroupTypedListRecordsCollection recordsCollection = ListControl.DataSource as GridGroupTypedListRecordsCollection;
            // A collection without a TableDescriptor has no usable table, so null is returned in
            // that case too.
            if (recordsCollection != null && recordsCollection.TableDescriptor != null)
                return recordsCollection.Table;
            return null;
        }
    }

    /// <summary>
    /// The child list control used for parenting of Grouping and the WinForms GridListControl
    /// </summary>
    [Syncfusion.Documentation.DocumentationExcludeAttribute]
    public class GridTableListControlChild : GridListControlChild, ITableProvider
    {

        /// <summary>
        /// Creates a new instance of the <see cref="GridTableListControlChild"/> class.
        /// </summary>
        public GridTableListControlChild(GridListControl listControl)
            : base(listControl, new GridTableListControlModel())
        {
        }

        /// <summary>
        /// Returns the <see cref="Syncfusion.Grouping.Table"/> for the List control model represented by the GridTableListControlModel
        /// </summary>
        public Syncfusion.Grouping.Table GetTable()
        {
            // The cast holds because the constructor always passes a GridTableListControlModel to
            // the base.
            return ((GridTableListControlModel)Model).GetTable();
        }
    }

}
