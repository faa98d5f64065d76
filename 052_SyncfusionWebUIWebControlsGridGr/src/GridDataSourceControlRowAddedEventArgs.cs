using System;
using System.Collections.Specialized;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Provides data for the <see cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.EnhancedDataSourceControl.RowAdded"/> event.
    /// </summary>
    public class GridDataSourceControlRowAddedEventArgs : EventArgs
    {
        private int affectedRows;
        private Exception exception;
        private bool exceptionHandled;
        private bool keepInEditMode;
        private IOrderedDictionary values;

        /// <summary>
        /// Initializes a new instance of the <see cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.GridDataSourceControlRowAddedEventArgs"/> class by using
        /// the supplied number of affected rows and <see cref="Exception"/> object.
        /// </summary>
        public GridDataSourceControlRowAddedEventArgs(int affectedRows, Exception e)
        {
            // Both flags start false, so a handler must set them explicitly. The exception is
            // stored as given and may be null.
            this.affectedRows = affectedRows;
            exceptionHandled = false;
            exception = e;
            keepInEditMode = false;
        }

        /// <summary>
        /// Keeps the caller's dictionary by reference. Passing null makes NewValues fall back to a
        /// fresh empty dictionary on its next read.
        /// </summary>
        internal void SetNewValues(IOrderedDictionary newValues)
        {
            this.values = newValues;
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
        /// Gets the <see cref="Exception"/> object that is raised when a row add operation attempt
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
        /// Gets or sets whether the exception raised by a completed row add operation has been handled.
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
        /// Gets or sets whether the grid remains in edit mode after an 
        /// add-row operation attempt.
        /// </summary>
        public bool KeepInEditMode
        {
            get
            {
                return this.keepInEditMode;
            }
            set
            {
                this.keepInEditMode = value;
            }
        }

        /// <summary>
        /// Gets an <see cref="IOrderedDictionary"/> object that contains the values of 
        /// the row to be added.
        /// </summary>
        public IOrderedDictionary NewValues
        {
            get
            {
                // Created lazily so NewValues never returns null. Later reads return the same
                // instance, so entries a handler adds or changes persist on these args.
                if(this.values == null)
                {
                    this.values = new OrderedDictionary();
                }
                return this.values;
            }
        }
    }
}
