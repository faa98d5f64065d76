using Syncfusion.Web.UI.WebControls.Grid.Grouping.Common;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// For internal use only
    /// </summary>
    public enum RelativePosition
    {
        /// <summary/>
        AboveGrid,
        /// <summary/>
        BelowGrid
    }

    /// <summary>
    /// Specifies how the borders of the table are rendered.
    /// </summary>
    public enum BorderCollapse
    {
        /// <summary/>
        Collapse = 0,
        /// <summary/>
        Separate = 1
    }

    /// <summary>
    /// Specifies the type of an item in the button bar.
    /// </summary>
    public enum ButtonBarItemType
    {
        /// <summary/>
        MoveFirst = 0,
        /// <summary/>
        MovePrevPage = 1,
        /// <summary/>
        MovePrev = 2,
        /// <summary/>
        ChangePageSize = 3,
        /// <summary/>
        MoveNext = 4,
        /// <summary/>
        MoveNextPage = 5,
        /// <summary/>
        MoveLast = 6,
        /// <summary/>
        PageIndexes = 7,
        /// <summary/>
        GoToPage = 8,
        /// <summary/>
        SelectPage = 9,
        /// <summary/>
        EditRow = 10,
        /// <summary/>
        DeleteRow = 11,
        /// <summary/>
        Refresh = 12,
        /// <summary/>
        Print = 13,
        /// <summary/>
        Save = 14,
        /// <summary/>
        Cancel = 15,
        /// <summary/>
        Custom = 16
    }

    /// <summary>
    /// For internal use only
    /// </summary>
    internal enum CommandLinkType
    {
        /// <summary>
        /// These members carry explicit values from 0 to 5. Keep them unchanged, since code
        /// elsewhere may store or compare the numbers.
        /// </summary>
        NewRecord = 0,
        Insert = 1,
        Delete = 2,
        Edit = 3,
        Update = 4,
        Cancel = 5
    }

    /// <summary>
    /// Specifies how the maximum length of the columns is determined.
    /// </summary>
    public enum GridColumnsMaxLengthStrategy
    {
        /// <summary/>
        None = 0,
        /// <summary/>
        MaxLengthSummary = 1,
        /// <summary/>
        FirstNRecords = 2
    }

    /// <summary>
    /// Specifies how records of a table are edited.
    /// </summary>
    public enum TableEditMode
    {
        /// <summary/>
        Normal = 0,
        /// <summary/>
        UseDefaultForm = 1,
        /// <summary/>
        UseTemplateForm = 2,
        /// <summary/>
        UseInlineForm = 3,
        /// <summary/>
        UseInlineTemplateForm = 4
    }

    /// <summary>
    /// Specifies the layout of the table.
    /// </summary>
    public enum TableLayoutMode
    {
        /// <summary/>
        Auto = 0,
        /// <summary/>
        Fixed = 1
    }

}

/// <summary>
/// For internal use only
/// </summary>
public enum ConverterOptionsExt
{
    /// <summary/>
    All,
    /// <summary/>
    Visible
}

/// <summary>
/// For internal use only
/// </summary>
public enum CellStyleInfoType
{
    /// <summary/>
    CaptionRow,
    /// <summary/>
    SummaryRow,
    /// <summary/>
    EmptyRow
}
