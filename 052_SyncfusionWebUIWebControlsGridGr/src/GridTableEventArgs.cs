using System;
using System.Collections.Specialized;
using System.ComponentModel;
using Syncfusion.Grouping;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>A filter the user typed for a column; a handler that cancels it keeps the grid from applying it.</summary>
    public class FilterTextChangedEventArgs : CancelEventArgs
    {
        public FilterTextChangedEventArgs(string filterString, GridColumnDescriptor column, string filterType)
        {
            FilterString = filterString;
            Column = column;
            FilterType = filterType;
        }

        public string FilterString { get; private set; }
        public GridColumnDescriptor Column { get; private set; }
        public string FilterType { get; private set; }
    }

    /// <summary>Asks for the value of a custom summary of a group.</summary>
    public class GridQueryCustomSummaryEventArgs : EventArgs
    {
        public GridQueryCustomSummaryEventArgs(GridSummaryColumnDescriptor summaryColumn, Group group) { SummaryColumn = summaryColumn; Group = group; }
        public GridSummaryColumnDescriptor SummaryColumn { get; private set; }
        public Group Group { get; private set; }
        public object Value { get; set; }
    }

    /// <summary>Asks for the choices a column's filter bar offers.</summary>
    public class GridQueryFilterBarChoicesEventArgs : EventArgs
    {
        public GridQueryFilterBarChoicesEventArgs(GridColumnDescriptor column, StringCollection choices) { Column = column; Choices = choices; }
        public GridColumnDescriptor Column { get; private set; }
        public StringCollection Choices { get; private set; }
    }

    /// <summary>Asks whether a column of the schema is added; a handler may cancel it.</summary>
    public class GridQueryAddColumnEventArgs : CancelEventArgs
    {
        public GridQueryAddColumnEventArgs(GridColumnDescriptor column) { Column = column; }
        public GridColumnDescriptor Column { get; private set; }
    }

    /// <summary>Asks whether a column is shown; a handler may cancel it.</summary>
    public class GridQueryAddVisibleColumnEventArgs : CancelEventArgs
    {
        public GridQueryAddVisibleColumnEventArgs(GridVisibleColumnDescriptor column) { Column = column; }
        public GridVisibleColumnDescriptor Column { get; private set; }
    }
}
