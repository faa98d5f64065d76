/*
 * Holds the event data around a data-source row update. The first type is raised before the
 * update: it can be cancelled and carries the row index and the key, old and new values. The
 * second is raised after: it reports the affected row count and any exception, and lets handlers
 * mark the exception as handled or keep the row in edit mode. Every dictionary property is created
 * empty on first read, so callers never get null.
 */
using System;
using System.ComponentModel;
using System.Collections.Specialized;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping;

public class GridDataSourceControlRowUpdateEventArgs : CancelEventArgs
{
    private OrderedDictionary keys;
    private OrderedDictionary oldValues;
    private int rowIndex;
    private OrderedDictionary values;

    /// <summary>
    /// Cancel starts as false, so the update proceeds unless a handler sets it.
    /// </summary>
    public GridDataSourceControlRowUpdateEventArgs(int rowIndex)
        : base(false)
    {
        this.rowIndex = rowIndex;
    }
    /// <summary>
    /// Filled by whoever raises the event. The getter always returns the same instance once
    /// created, so callers add entries to it directly.
    /// </summary>
    public IOrderedDictionary Keys
    {
        get
        {
            if (keys == null)
            {
                keys = new OrderedDictionary();
            }
            return keys;
        }
    }

    public IOrderedDictionary NewValues
    {
        get
        {
            if (values == null)
            {
                values = new OrderedDictionary();
            }
            return values;
        }
    }

    public IOrderedDictionary OldValues
    {
        get
        {
            if (oldValues == null)
            {
                oldValues = new OrderedDictionary();
            }
            return oldValues;
        }
    }

    public int RowIndex
    {
        get { return rowIndex; }
    }
}

public class GridDataSourceControlRowUpdatedEventArgs : EventArgs
{
    private int affectedRows;
    private Exception exception;
    private bool exceptionHandled;
    private bool keepInEditMode;
    private IOrderedDictionary keys;
    private IOrderedDictionary oldValues;
    private IOrderedDictionary values;

    /// <summary>
    /// Both flags start false. A non-null exception with ExceptionHandled left false is the case a
    /// caller can treat as still unhandled.
    /// </summary>
    public GridDataSourceControlRowUpdatedEventArgs(int affectedRows, Exception e)
    {
        this.affectedRows = affectedRows;
        this.exceptionHandled = false;
        this.exception = e;
        this.keepInEditMode = false;
    }

    /// <summary>
    /// The Set* methods store the given reference rather than a copy. If null is passed, the
    /// matching getter later creates an empty dictionary instead.
    /// </summary>
    internal void SetKeys(IOrderedDictionary keys)
    {
        this.keys = keys;
    }

    internal void SetNewValues(IOrderedDictionary newValues)
    {
        this.values = newValues;
    }

    internal void SetOldValues(IOrderedDictionary oldValues)
    {
        this.oldValues = oldValues;
    }

    // Properties
    public int AffectedRows
    {
        get { return affectedRows; }
    }

    public Exception Exception
    {
        get { return exception; }
    }

    /// <summary>
    /// A handler sets this to signal that it has dealt with Exception.
    /// </summary>
    public bool ExceptionHandled
    {
        get { return exceptionHandled; }
        set { exceptionHandled = value; }
    }

    /// <summary>
    /// A handler sets this to ask that the row stay in edit mode after the update.
    /// </summary>
    public bool KeepInEditMode
    {
        get { return keepInEditMode; }
        set { keepInEditMode = value; }
    }

    public IOrderedDictionary Keys
    {
        get
        {
            if (keys == null)
            {
                keys = new OrderedDictionary();
            }
            return keys;
        }
    }

    public IOrderedDictionary NewValues
    {
        get
        {
            if (values == null)
            {
                values = new OrderedDictionary();
            }
            return values;
        }
    }

    public IOrderedDictionary OldValues
    {
        get
        {
            if (oldValues == null)
            {
                oldValues = new OrderedDictionary();
            }
            return oldValues;
        }
    }
}
