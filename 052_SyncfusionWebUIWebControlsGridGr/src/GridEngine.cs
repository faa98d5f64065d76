using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Web.UI;
using Syncfusion.Grouping;
using Syncfusion.Windows.Forms.Grid;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// The grid's engine: the grouping engine with the grid's table, schema, options and cell styles.
    /// </summary>
    public class GridEngine : Engine
    {
        private readonly GridTableCellAppearance appearance = new GridTableCellAppearance();
        private readonly GridTableOptionsStyleInfo tableOptions = new GridTableOptionsStyleInfo();
        private readonly GridGroupOptionsStyleInfo topLevelGroupOptions = new GridGroupOptionsStyleInfo();
        private readonly GridGroupOptionsStyleInfo childGroupOptions = new GridGroupOptionsStyleInfo();
        private readonly GridGroupOptionsStyleInfo nestedTableGroupOptions = new GridGroupOptionsStyleInfo();
        private GridTableBaseStyleCollection baseStyles = new GridTableBaseStyleCollection();

        public GridEngine()
        {
            topLevelGroupOptions.ShowCaption = false;
            topLevelGroupOptions.ShowColumnHeaders = true;
            childGroupOptions.ShowCaption = true;
            childGroupOptions.ShowColumnHeaders = false;
        }

        /// <summary>Raised for each cell whose style the grid asks for.</summary>
        public event GridTableCellStyleInfoEventHandler QueryCellStyleInfo;

        /// <summary>The control that shows this engine.</summary>
        [System.Xml.Serialization.XmlIgnore]
        public Control ParentControl { get; private set; }
        public void SetParentControl(Control control)
        {
            ParentControl = control;
            Table.EventsTarget = control as ITableEventsTarget;
        }

        /// <summary>The schema; setting it takes the given one's grouping, sorting and filters.</summary>
        public new GridTableDescriptor TableDescriptor { get { return (GridTableDescriptor)base.TableDescriptor; } set { TableDescriptor.InitializeFrom(value); } }
        [System.Xml.Serialization.XmlIgnore]
        public new GridTable Table { get { return (GridTable)base.Table; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridTableCellAppearance Appearance { get { return appearance; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridTableOptionsStyleInfo TableOptions { get { return tableOptions; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridGroupOptionsStyleInfo TopLevelGroupOptions { get { return topLevelGroupOptions; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridGroupOptionsStyleInfo ChildGroupOptions { get { return childGroupOptions; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridGroupOptionsStyleInfo NestedTableGroupOptions { get { return nestedTableGroupOptions; } }
        [System.Xml.Serialization.XmlIgnore]
        public GridTableBaseStyleCollection BaseStyles { get { return baseStyles; } }
        public bool ShouldSerializeBaseStyles() { return baseStyles.Count > 0; }
        public void ResetBaseStyles() { baseStyles = new GridTableBaseStyleCollection(); }

        protected override TableDescriptor CreateTableDescriptor() { return new GridTableDescriptor(this); }
        protected override Syncfusion.Grouping.Table CreateTable(TableDescriptor descriptor) { return new GridTable(this, (GridTableDescriptor)descriptor); }

        internal void RaiseQueryCellStyleInfo(GridTableCellStyleInfoEventArgs e)
        {
            if (QueryCellStyleInfo != null) QueryCellStyleInfo(this, e);
        }

        /// <summary>Takes the other engine's grouping, sorting, filtering and options.</summary>
        public override void InitializeFrom(Engine other)
        {
            base.InitializeFrom(other);
            GridEngine g = other as GridEngine;
            if (g == null) return;
            TableDescriptor.InitializeFrom(g.TableDescriptor);
            tableOptions.CopyFrom(g.tableOptions);
            topLevelGroupOptions.CopyFrom(g.topLevelGroupOptions);
            childGroupOptions.CopyFrom(g.childGroupOptions);
            nestedTableGroupOptions.CopyFrom(g.nestedTableGroupOptions);
        }

        /// <summary>The caption of a group: the grouped column's header, the category and the record count.</summary>
        public static string GetGroupCaptionText(Group group) { return ((GridTable)group.ParentTable).GetCaptionText(group); }

        /// <summary>Reads an engine written by XmlSerializer.</summary>
        public static GridEngine CreateFromXml(System.Xml.XmlReader reader)
        {
            return (GridEngine)new System.Xml.Serialization.XmlSerializer(typeof(GridEngine)).Deserialize(reader);
        }
    }

    /// <summary>Makes the grid's engine.</summary>
    public static class GridEngineFactory
    {
        public static GridEngine CreateEngine() { return new GridEngine(); }
    }

    /// <summary>
    /// The grid's table: its rows are the display elements, its columns the group indents, the row header and
    /// the visible columns; it gives the style of each cell.
    /// </summary>
    public class GridTable : Syncfusion.Grouping.Table
    {
        private readonly ArrayList headerList = new ArrayList();

        public GridTable(GridEngine engine, GridTableDescriptor descriptor) : base(engine, descriptor) { }

        public new GridEngine Engine { get { return (GridEngine)base.Engine; } }
        public new GridTableDescriptor TableDescriptor { get { return (GridTableDescriptor)base.TableDescriptor; } }
        public GridTableDescriptor ParentTableDescriptor { get { return TableDescriptor; } }
        public GridTableOptionsStyleInfo TableOptions { get { return Engine.TableOptions; } }
        public GridTableCellAppearance Appearance { get { return Engine.Appearance; } }
        public Record CurrentRecord { get { return CurrentRecordManager.CurrentRecord; } }
        /// <summary>The table this one is nested in; none, as nested tables are not built.</summary>
        public GridTable RelationParentTable { get { return null; } }
        /// <summary>The web rows of the column headers rendered last.</summary>
        public ArrayList HeaderList { get { return headerList; } }
        public bool TableDirty { get; set; }

        public int DefaultIndentWidth { get { return TableOptions.IndentWidth; } }
        public int DefaultRowHeaderWidth { get { return TableOptions.ShowRowHeader ? TableOptions.RowHeaderWidth : 0; } }
        public int DefaultRecordRowHeight { get { return TableOptions.RecordRowHeight; } }
        public int DefaultColumnHeaderRowHeight { get { return TableOptions.ColumnHeaderRowHeight; } }
        public int DefaultCaptionRowHeight { get { return TableOptions.CaptionRowHeight; } }
        public int DefaultSummaryRowHeight { get { return TableOptions.RecordRowHeight; } }
        public int DefaultRecordPreviewRowHeight { get { return TableOptions.RecordRowHeight; } }
        public int DefaultGroupHeaderSectionHeight { get { return 0; } }
        public int DefaultGroupFooterSectionHeight { get { return 0; } }
        public int DefaultGroupPreviewSectionHeight { get { return TableOptions.RecordRowHeight; } }

        public override int RowsPerRecord { get { return TableDescriptor.RowsPerRecord; } }
        public override bool ShowCaption(Group group) { return GroupOptions(group).ShowCaption; }
        public override bool ShowColumnHeaders(Group group) { return GroupOptions(group).ShowColumnHeaders; }
        public override IList GetSummaryDescriptors() { return TableDescriptor.SummaryRows; }

        private GridGroupOptionsStyleInfo GroupOptions(Group group)
        {
            return group.ParentGroup == null ? Engine.TopLevelGroupOptions : Engine.ChildGroupOptions;
        }

        protected override Record CreateRecord(object data, int sourceIndex) { return new GridRecord(this, data, sourceIndex); }
        protected override Group CreateGroup(Group parent, object category) { return new GridGroup(this, parent, category); }
        protected override ChildTable CreateChildTable() { return new GridChildTable(this); }
        protected override RecordRow CreateRecordRow(Record record) { return new GridRecordRow(record); }
        protected override CaptionRow CreateCaptionRow(CaptionSection section) { return new GridCaptionRow(section); }
        protected override ColumnHeaderRow CreateColumnHeaderRow(ColumnHeaderSection section) { return new GridColumnHeaderRow(section); }
        protected override SummaryRow CreateSummaryRow(SummarySection section, object descriptor) { return new GridSummaryRow(section, (GridSummaryRowDescriptor)descriptor); }

        public int GetFilteredRecordCount() { return TopLevelGroup.GetFilteredRecordCount(); }
        public int GetChildCount() { return TopLevelGroup.GetChildCount(); }
        public void ClearCollectionCaches() { Reinit(); }

        public void BeginEdit() { CurrentRecordManager.BeginEdit(); }
        public void EndEdit() { CurrentRecordManager.EndEdit(); }
        public void CancelEdit() { CurrentRecordManager.CancelEdit(); }

        public bool MoveFirst() { Record r = TopLevelGroup.GetFirstRecord(); return r != null && CurrentRecordManager.Navigate(r); }

        public bool MoveLast()
        {
            Record last = null;
            foreach (Record r in TopLevelGroup.GetAllRecords()) last = r;
            return last != null && CurrentRecordManager.Navigate(last);
        }

        /// <summary>Expands the groups above an element so that it is shown.</summary>
        public void ShowRecord(Element element, bool expandRecord)
        {
            if (element == null) return;
            for (Group g = element is Group ? (Group)element : element.ParentGroup; g != null; g = g.ParentGroup) g.IsExpanded = true;
            if (expandRecord && element is Record) ((Record)element).IsExpanded = true;
        }

        /// <summary>The grid's model of this table: its columns.</summary>
        public GridTableModel TableModel { get { return new GridTableModel(this); } }

        /// <summary>The style of a record's cell in a column.</summary>
        public GridTableCellStyleInfo GetTableCellStyle(Record record, string columnName)
        {
            int row = DisplayElements.IndexOf(record);
            int col = IndentColumnCount + 1 + TableDescriptor.VisibleColumns.IndexOf(columnName);
            if (row < 0 || col <= IndentColumnCount)
            {
                GridTableCellStyleInfo style = new GridTableCellStyleInfo();
                GridColumnDescriptor column = TableDescriptor.Columns[columnName];
                style.CellValue = record.GetValue(column == null ? columnName : column.MappingName);
                style.Text = column == null ? Convert.ToString(style.CellValue) : column.FormatValue(style.CellValue);
                return style;
            }
            return GetTableCellStyle(row, col);
        }

        public GridTableCellStyleInfo GetTableCellStyle(Record record, GridColumnDescriptor column) { return GetTableCellStyle(record, column.Name); }
        public GridTableCellStyleInfo GetTableCellStyle(Record record, FieldDescriptor field) { return GetTableCellStyle(record, field.Name); }
        public GridTableCellStyleInfo GetTableCellStyle(Record record, GridVisibleColumnDescriptor column) { return GetTableCellStyle(record, column.Name); }

        /// <summary>The number of indent columns: one a grouped column.</summary>
        public int IndentColumnCount { get { return TableDescriptor.GroupedColumns.Count; } }

        /// <summary>The column a grid column shows for a row, or null for an indent or header column.</summary>
        public GridColumnDescriptor GetColumnDescriptorAt(Element rowElement, int colIndex)
        {
            int i = colIndex - IndentColumnCount - 1;
            GridVisibleColumnDescriptorCollection cols = TableDescriptor.VisibleColumns;
            return i >= 0 && i < cols.Count ? TableDescriptor.Columns[cols[i].Name] : null;
        }

        /// <summary>The cells a cell spans: a group caption spans from its indent to the last column.</summary>
        public GridRangeInfo GetCoveredRange(int rowIndex, int colIndex)
        {
            Element e = DisplayElements[rowIndex];
            if (e.Kind == DisplayElementKind.Caption && colIndex > e.GroupLevel)
                return GridRangeInfo.Cells(rowIndex, e.GroupLevel + 1, rowIndex, TableDescriptor.GetColCount() - 1);
            if (e.Kind == DisplayElementKind.Summary && colIndex > e.GroupLevel && colIndex <= IndentColumnCount)
                return GridRangeInfo.Cells(rowIndex, e.GroupLevel + 1, rowIndex, IndentColumnCount);
            return GridRangeInfo.Cell(rowIndex, colIndex);
        }

        /// <summary>The style of a cell (colIndex -1: of the row): its kind, its text and its appearance.</summary>
        public GridTableCellStyleInfo GetTableCellStyle(int rowIndex, int colIndex)
        {
            Element e = DisplayElements[rowIndex];
            GridColumnDescriptor column = colIndex < 0 ? null : GetColumnDescriptorAt(e, colIndex);
            GridTableCellType type = GetCellType(e, colIndex, column);
            GridTableCellStyleInfo style = new GridTableCellStyleInfo();
            style.Identity = new GridTableCellStyleInfoIdentity(this, e, column, type, rowIndex, colIndex);
            style.CellType = type == GridTableCellType.RecordRowHeaderCell || type == GridTableCellType.TopLeftHeaderCell ? "RowHeaderCell"
                : type == GridTableCellType.ColumnHeaderCell ? "ColumnHeaderCell" : type == GridTableCellType.GroupCaptionPlusMinusCell ? "PushButton" : "Static";
            Appearance.ApplyTo(style, type);
            switch (type)
            {
                case GridTableCellType.ColumnHeaderCell:
                    style.Text = column.HeaderText;
                    break;
                case GridTableCellType.RecordFieldCell:
                case GridTableCellType.AlternateRecordFieldCell:
                    style.CellValue = e.ParentRecord.GetValue(column.MappingName);
                    style.CellValueType = column.FieldDescriptor == null ? typeof(object) : column.FieldDescriptor.FieldPropertyType;
                    style.Text = column.FormatValue(style.CellValue);
                    break;
                case GridTableCellType.GroupCaptionCell:
                    style.Text = GetCaptionText(e.ParentGroup);
                    break;
                case GridTableCellType.GroupCaptionPlusMinusCell:
                    style.Text = e.ParentGroup.IsExpanded ? "-" : "+";
                    break;
                case GridTableCellType.SummaryTitleCell:
                    style.Text = ((GridSummaryRow)e).SummaryRowDescriptor.Title;
                    break;
                case GridTableCellType.SummaryFieldCell:
                    style.Text = ((GridSummaryRow)e).SummaryRowDescriptor.GetDisplayText(e.ParentGroup, column);
                    break;
            }
            Engine.RaiseQueryCellStyleInfo(new GridTableCellStyleInfoEventArgs(style));
            return style;
        }

        private GridTableCellType GetCellType(Element e, int colIndex, GridColumnDescriptor column)
        {
            int level = e.GroupLevel;
            if (colIndex < 0) return GridTableCellType.None;
            switch (e.Kind)
            {
                case DisplayElementKind.Caption:
                    if (colIndex < level) return GridTableCellType.GroupIndentCell;
                    return colIndex == level ? GridTableCellType.GroupCaptionPlusMinusCell : GridTableCellType.GroupCaptionCell;
                case DisplayElementKind.ColumnHeader:
                    if (colIndex < IndentColumnCount) return GridTableCellType.EmptyCell;
                    return column == null ? GridTableCellType.TopLeftHeaderCell : GridTableCellType.ColumnHeaderCell;
                case DisplayElementKind.Record:
                    if (colIndex < IndentColumnCount) return GridTableCellType.GroupIndentCell;
                    if (column == null) return GridTableCellType.RecordRowHeaderCell;
                    return FilteredRecords.IndexOf(e.ParentRecord) % 2 == 1 ? GridTableCellType.AlternateRecordFieldCell : GridTableCellType.RecordFieldCell;
                case DisplayElementKind.Summary:
                    if (colIndex < level) return GridTableCellType.GroupIndentCell;
                    if (colIndex <= IndentColumnCount) return GridTableCellType.SummaryTitleCell;
                    return GridTableCellType.SummaryFieldCell;
                default:
                    return GridTableCellType.EmptyCell;
            }
        }

        /// <summary>The caption of a group: the grouped column's header, the category and the record count.</summary>
        public string GetCaptionText(Group group)
        {
            SortColumnDescriptor s = TableDescriptor.GroupedColumns[group.GroupLevel];
            GridColumnDescriptor column = TableDescriptor.Columns[s.Name];
            return Engine.ChildGroupOptions.CaptionText.Replace("{CategoryName}", column == null ? s.Name : column.HeaderText)
                .Replace("{Category}", Convert.ToString(group.Category)).Replace("{RecordCount}", group.GetFilteredRecordCount().ToString());
        }
    }

    /// <summary>A record of the grid.</summary>
    public class GridRecord : Record
    {
        public GridRecord(GridTable table, object data, int sourceIndex) : base(table, data, sourceIndex) { }
    }

    /// <summary>A group of the grid's records.</summary>
    public class GridGroup : Group
    {
        public GridGroup(GridTable table, Group parent, object category) : base(table, parent, category) { }
    }

    /// <summary>The grid table's own top group.</summary>
    public class GridChildTable : ChildTable
    {
        public GridChildTable(GridTable table) : base(table) { }
        public new GridTable ParentTable { get { return (GridTable)base.ParentTable; } }
        public new GridTableDescriptor ParentTableDescriptor { get { return (GridTableDescriptor)base.ParentTableDescriptor; } }
        /// <summary>Whether no record passes the filters.</summary>
        public bool IsEmpty { get { return GetFilteredRecordCount() == 0; } }
        public string Name { get { return TableDescriptor.Name; } }
        public int Id { get { return 0; } }
        public Element ParentDisplayElement { get { return ParentNestedTable; } }
    }

    /// <summary>The grid's model of a table: its column count, the group indents and row header included.</summary>
    public class GridTableModel
    {
        private readonly GridTable table;
        public GridTableModel(GridTable table) { this.table = table; }
        public int ColCount { get { return table.TableDescriptor.GetColCount(); } }
        public int GetColumnIndentCount() { return table.TableDescriptor.GetColumnIndentCount(); }
    }

    /// <summary>A record's nested table in the grid.</summary>
    public class GridNestedTable : NestedTable
    {
        public GridNestedTable(Record parent) : base(parent) { }
        public new GridChildTable ChildTable { get { return (GridChildTable)base.ChildTable; } }
    }

    /// <summary>A row the grid keeps empty.</summary>
    public class GridEmptySection : Section
    {
        public GridEmptySection(Group parent) : base(parent) { }
        public GridTableCellAppearance Appearance { get { return ((GridTable)ParentTable).Appearance; } }
    }

    /// <summary>A section the grid does not show.</summary>
    public class GridHiddenSection : Section
    {
        public GridHiddenSection(Group parent) : base(parent) { }
    }

    /// <summary>A group caption row of the grid.</summary>
    public class GridCaptionRow : CaptionRow
    {
        public GridCaptionRow(CaptionSection parent) : base(parent) { }
        public new CaptionSection ParentElement { get { return GetCaptionSection(); } }
        public new GridTableDescriptor ParentTableDescriptor { get { return (GridTableDescriptor)base.ParentTableDescriptor; } }
        public new GridTable ParentTable { get { return (GridTable)base.ParentTable; } }
        public GridTableCellAppearance Appearance { get { return ParentTable.Appearance; } }
    }

    /// <summary>A column header row of the grid.</summary>
    public class GridColumnHeaderRow : ColumnHeaderRow
    {
        public GridColumnHeaderRow(ColumnHeaderSection parent) : base(parent) { }
    }

    /// <summary>A row a record is shown in.</summary>
    public class GridRecordRow : RecordRow
    {
        public GridRecordRow(Record parent) : base(parent) { }
    }

    /// <summary>A summary row of a group.</summary>
    public class GridSummaryRow : SummaryRow
    {
        public GridSummaryRow(SummarySection parent, GridSummaryRowDescriptor descriptor) : base(parent, descriptor) { }
        public GridSummaryRowDescriptor SummaryRowDescriptor { get { return (GridSummaryRowDescriptor)SummaryRowDescriptorObject; } }
        public new GridTableDescriptor ParentTableDescriptor { get { return (GridTableDescriptor)base.ParentTableDescriptor; } }
    }
}
