using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using Syncfusion.Grouping;
using Syncfusion.Web.UI.WebControls.Shared;
using Syncfusion.Windows.Forms.Grid;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>A row of the grid's web table, for one display element.</summary>
    public class GridRow : GridRowBase, IDataItemContainer
    {
        public GridRow(Element displayElement, GridTable table, GridGroupingControl grid, int rowIndex) : base(grid)
        {
            DisplayElement = displayElement;
            Table = table;
            RowIndex = rowIndex;
        }

        public Element DisplayElement { get; private set; }
        public GridTable Table { get; private set; }
        public int RowIndex { get; private set; }
        /// <summary>The record the row shows, or null.</summary>
        public Record Record { get { return DisplayElement.ParentRecord; } }
        /// <summary>The nesting level of the row's table: 0 for the grid's own table.</summary>
        public int Level { get { int n = 0; for (ChildTable t = DisplayElement.ParentChildTable; t != null && t.ParentNestedTable != null; t = t.ParentNestedTable.ParentChildTable) n++; return n; } }
        public string GetKey() { return Utils.GetTableElementKey(DisplayElement); }

        object IDataItemContainer.DataItem { get { return Record == null ? null : Record.GetData(); } }
        int IDataItemContainer.DataItemIndex { get { return RowIndex; } }
        int IDataItemContainer.DisplayIndex { get { return RowIndex; } }
    }

    /// <summary>A cell of the grid's web table.</summary>
    public class GridCellBase : TableCell, INamingContainer
    {
        public GridCellBase(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId)
        {
            Grid = grid;
            Style = style;
            RowElement = rowElement;
            Column = column;
            Range = range;
            Row = row;
            Table = table;
            Template = template;
            ControlId = controlId;
        }

        internal GridGroupingControl grid;
        public GridGroupingControl Grid { get { return grid; } private set { grid = value; } }
        public GridGroupingControl GridControl { get { return grid; } }
        public string ClientObjectId { get { return grid.ClientObjectId; } }
        public GridColumnDescriptor ColumnDescriptor { get { return Column; } }
        /// <summary>Whether the cell is in the grid's current row.</summary>
        public bool CurrentRow { get { return grid.CurrentTable.CurrentRecord != null && Record == grid.CurrentTable.CurrentRecord; } }
        public bool IsAddNewRecordRow { get { return RowElement.Kind == DisplayElementKind.AddNewRecord; } }
        public new GridTableCellStyleInfo Style { get; private set; }
        public Element RowElement { get; private set; }
        public GridColumnDescriptor Column { get; private set; }
        public GridRangeInfo Range { get; private set; }
        public GridRow Row { get; private set; }
        public GridTable Table { get; private set; }
        public ITemplate Template { get; private set; }
        public string ControlId { get; private set; }
        public Record Record { get { return RowElement.ParentRecord; } }
        public object DataItem { get { return Record == null ? null : Record.GetData(); } }
        public object CellValue { get { return Style.CellValue; } }
    }

    /// <summary>A cell that shows its value, or its template.</summary>
    public class GridCell : GridCellBase, IDataItemContainer
    {
        public GridCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId)
            : base(grid, style, rowElement, column, range, row, table, template, controlId) { }

        int IDataItemContainer.DataItemIndex { get { return Row.RowIndex; } }
        int IDataItemContainer.DisplayIndex { get { return Row.RowIndex; } }
    }

    /// <summary>A cell whose content its template makes.</summary>
    public class GridCellTemplated : GridCell
    {
        public GridCellTemplated(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId)
            : base(grid, style, rowElement, column, range, row, table, template, controlId) { }
    }

    /// <summary>A cell of the current row that edits its value in a control.</summary>
    public abstract class GridEditCell<T> : GridCell where T : Control
    {
        protected GridEditCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, T editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId)
        {
            Editor = editor;
            editor.ID = controlId;
        }

        protected T Editor { get; private set; }
    }

    public class GridTextBoxCell : GridEditCell<TextBox>
    {
        public GridTextBoxCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, TextBox editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId, editor) { Controls.Add(editor); }
        public TextBox TextBox { get { return Editor; } }
    }

    public class GridCheckBoxCell : GridEditCell<CheckBox>
    {
        public GridCheckBoxCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, CheckBox editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId, editor) { }
        public CheckBox CheckBox { get { return Editor; } }
    }

    public class GridDropDownListCell : GridEditCell<DerivedDropDownList>
    {
        public GridDropDownListCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, DerivedDropDownList editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId, editor) { }
        public DerivedDropDownList DropDownList { get { return Editor; } }
    }

    public class GridRadioButtonListCell : GridEditCell<DerivedRadioButtonList>
    {
        public GridRadioButtonListCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, DerivedRadioButtonList editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId, editor) { }
        public DerivedRadioButtonList RadioButtonList { get { return Editor; } }
    }

    public class GridNumericTextBoxCell : GridEditCell<NumericTextBox>
    {
        public GridNumericTextBoxCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, NumericTextBox editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId, editor) { }
        public NumericTextBox NumericTextBox { get { return Editor; } }
    }

    public class GridCurrencyTextBoxCell : GridEditCell<CurrencyTextBox>
    {
        public GridCurrencyTextBoxCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, CurrencyTextBox editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId, editor) { }
        public CurrencyTextBox CurrencyTextBox { get { return Editor; } }
    }

    public class GridMaskedEditTextBoxCell : GridEditCell<MaskedEditTextBox>
    {
        public GridMaskedEditTextBoxCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, MaskedEditTextBox editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId, editor) { }
        public MaskedEditTextBox MaskedEditTextBox { get { return Editor; } }
    }

    public class GridDDCalControlCell : GridEditCell<DropDownCalendarControl>
    {
        public GridDDCalControlCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, DropDownCalendarControl editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId, editor) { }
        public DropDownCalendarControl DropDownCalendarControl { get { return Editor; } }
    }

    public class GridMultiColumnDropDownListCell : GridEditCell<MultiColumnDropDownCombo>
    {
        public GridMultiColumnDropDownListCell(GridGroupingControl grid, GridTableCellStyleInfo style, Element rowElement, GridColumnDescriptor column,
            GridRangeInfo range, GridRow row, GridTable table, ITemplate template, string controlId, MultiColumnDropDownCombo editor)
            : base(grid, style, rowElement, column, range, row, table, template, controlId, editor) { }
        public MultiColumnDropDownCombo GridDDL { get { return Editor; } }
    }

    /// <summary>The drop-down list an edited cell chooses its value in.</summary>
    public class DerivedDropDownList : DropDownList { }

    /// <summary>The radio buttons an edited cell chooses its value in.</summary>
    public class DerivedRadioButtonList : RadioButtonList { }

    /// <summary>The cell that holds the form a record is edited in, bound to the record.</summary>
    public class GridFormEditCell : TableCell, IDataItemContainer, INamingContainer
    {
        public GridFormEditCell(Record record) { Record = record; }
        public Record Record { get; private set; }
        public object DataItem { get { return Record == null ? null : Record.GetData(); } }
        int IDataItemContainer.DataItemIndex { get { return Record == null ? -1 : Record.GetSourceIndex(); } }
        int IDataItemContainer.DisplayIndex { get { return Record == null ? -1 : Record.GetSourceIndex(); } }
    }

    /// <summary>The container a button bar item's template is made in.</summary>
    public class GridButtonBarItemCellTemplated : TableCell, INamingContainer
    {
        public GridButtonBarItemCellTemplated(ButtonBarItem item) { Item = item; }
        public ButtonBarItem Item { get; private set; }
    }

    /// <summary>The row of a button bar: a cell a button (or its template, or its editor).</summary>
    public class ButtonBarRow : TableRow
    {
        public ButtonBarRow(ButtonBar bar, GridGroupingControl grid)
        {
            Bar = bar;
            foreach (ButtonBarItem item in bar.BarItems)
            {
                ITemplate template = item.GetBtnTemplate();
                if (template != null)
                {
                    GridButtonBarItemCellTemplated cell = new GridButtonBarItemCellTemplated(item);
                    template.InstantiateIn(cell);
                    Cells.Add(cell);
                    continue;
                }
                TableCell c = new TableCell();
                c.ApplyStyle(item.GetBtnStyle());
                if (item.GetEditorId().Length > 0)
                {
                    TextBox editor = new TextBox();
                    editor.ID = item.GetEditorId();
                    editor.ToolTip = item.GetEditorTitle();
                    editor.Width = item.GetEditorWidth();
                    editor.Attributes["onkeypress"] = item.GetEditKeyPressHandlerName() + "(event)";
                    c.Controls.Add(editor);
                }
                else
                {
                    HtmlImage img = new HtmlImage();
                    img.Src = item.GetBtnImgUrl();
                    img.Alt = item.GetBtnTooltip();
                    img.Attributes["title"] = item.GetBtnTooltip();
                    img.Attributes["onclick"] = item.GetBtnHandlerName() + "(event)";
                    c.Controls.Add(img);
                }
                Cells.Add(c);
            }
        }

        public ButtonBar Bar { get; private set; }
    }
}
