using System;
using System.Collections.Specialized;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Provides data for the <see cref="EnhancedDataSourceControl.RowDeleted"/> event.
    /// </summary>
    public class GridDataSourceControlRowDeletedEventArgs : EventArgs
    {
        private int affectedRows;
        private Exception exception;
        private bool exceptionHandled;
        private IOrderedDictionary keys;
        private IOrderedDictionary values;

        /// <summary>
        /// Initializes a new instance of the <see cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.GridDataSourceControlRowDeletedEventArgs"/> class by using
        /// the supplied number of affected rows and <see cref="Exception"/> object.
        /// </summary>
        public GridDataSourceControlRowDeletedEventArgs(int affectedRows, Exception e)
        {
            // ExceptionHandled starts false; a handler must set it explicitly. The exception may
            // be null, and it is stored as given.
            this.affectedRows = affectedRows;
            exceptionHandled = false;
            exception = e;
        }

        /// <summary>
        /// Stores the dictionary by reference. Passing null resets Keys to a lazily created empty
        /// dictionary.
        /// </summary>
        internal void SetKeys(IOrderedDictionary keys)
        {
            this.keys = keys;
        }

        /// <summary>
        /// Stores the dictionary by reference. Passing null resets Values to a lazily created empty
        /// dictionary.
        /// </summary>
        internal void SetValues(IOrderedDictionary values)
        {
            this.values = values;
        }

        /// <summary>
        /// Gets the number of rows that were affected by the operation.
        /// </summary>
		public int AffectedRows
        {
            get
            {
                return this.affectedRows;
            }
        }

        /// <summary>
        /// Gets the <see cref="Exception"/> object that is raised when a row delete operation attempt
        /// fails.
        /// </summary>
        public Exception Exception
        {
            get
            {
                return this.exception;
            }
        }

        /// <summary>
        /// Gets or sets whether the exception raised by a completed row delete operation has been handled.
        /// </summary>
        public bool ExceptionHandled
        {
            get
            {
                return this.exceptionHandled;
            }
            set
            {
                this.exceptionHandled = value;
            }
        }

        /// <summary>
        /// Gets an <see cref="IOrderedDictionary"/> object that contains the primary key field names and 
        /// primary key values of the deleted row.
        /// </summary>
		public IOrderedDictionary Keys
        {
            get
            {
                // Never returns null. When SetKeys was not called, or was called with null,
                // readers get an empty dictionary that is reused on later reads.
                if(this.keys == null)
                {
                    this.keys = new OrderedDictionary();
                }
                return this.keys;
            }
        }

        /// <summary>
        /// Gets an <see cref="IOrderedDictionary"/> object that contains the non-primary key field names and 
        /// non-primary key values of the deleted row.
        /// </summary>
		public IOrderedDictionary Values
        {
            get
            {
                // Never returns null. When SetValues was not called, or was called with null,
                // readers get an empty dictionary that is reused on later reads.
                if(this.values == null)
                {
                    this.values = new OrderedDictionary();
                }
                return this.values;
            }
        }
    }
}
