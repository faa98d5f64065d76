using System.Collections.Specialized;
using System.ComponentModel;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Provides data for the <see cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.EnhancedDataSourceControl.RowDeleting"/> event.
    /// </summary>
    public class GridDataSourceControlRowDeleteEventArgs : CancelEventArgs
    {
        /// <summary>
        /// There are no setters, so keys and values can only be filled through the dictionaries
        /// returned by Keys and Values.
        /// </summary>
        private OrderedDictionary keys;
        private int rowIndex;
        private OrderedDictionary values;

        /// <summary>
        /// Initializes a new instance of the <see cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.GridDataSourceControlRowDeleteEventArgs"/> class
        ///  by using the supplied row index.
        /// </summary>
        /// <param name="rowIndex">Row index.</param>
        public GridDataSourceControlRowDeleteEventArgs(int rowIndex) : base(false)
        {
            this.rowIndex = rowIndex;
        }

        /// <summary>
        /// Gets an IOrderedDictionary object that contains the primary key field names and 
        /// primary key values of the deleted row.
        /// </summary>
        public IOrderedDictionary Keys
        {
            get
            {
                // Created on first read so Keys never returns null. Every later read returns the
                // same instance.
                if(this.keys == null)
                {
                    this.keys = new OrderedDictionary();
                }
                return this.keys;
            }
        }

        /// <summary>
        /// Gets the index of the row being deleted.
        /// </summary>
        public int RowIndex
        {
            get
            {
                return this.rowIndex;
            }
        }

        /// <summary>
        /// Gets an IOrderedDictionary object that contains the non-primary key field names and 
        /// non-primary key values of the deleted row.
        /// </summary>
        public IOrderedDictionary Values
        {
            get
            {
                // Same lazy creation as Keys. An unread Values stays null internally until first
                // accessed.
                if(this.values == null)
                {
                    this.values = new OrderedDictionary();
                }
                return this.values;
            }
        }
    }
}
