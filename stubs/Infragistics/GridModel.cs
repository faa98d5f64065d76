// Stand-in for Infragistics.Win.UltraWinGrid: the grid's model (layout, bands, columns, rows, cells,
// selection, sorting, filters, scroll regions, UI elements and event arguments).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using Infragistics.Win.UltraWinDataSource;

namespace Infragistics.Win.UltraWinGrid
{
    public enum AllowColMoving { Default, NotAllowed, WithinBand, WithinGroup }
    public enum AllowColSwapping { Default, NotAllowed, WithinBand, WithinGroup }
    public enum AllowColSizing { Default, None, Free, Synchronized }
    public enum AllowAddNew { Default, No, Yes, TemplateOnTop, TemplateOnBottom, FixedAddRowOnTop, FixedAddRowOnBottom }
    public enum AutoFitStyle { None, ResizeAllColumns, ExtendLastColumn }
    public enum CellClickAction { Default, Edit, EditAndSelectText, RowSelect, CellSelect }
    public enum ColumnStyle { Default, Edit, EditButton, CheckBox, TriStateCheckBox, DropDown, DropDownList, DropDownValidate, Button, DropDownCalendar, Date, DateTime, Time, Integer, Double, Currency, LongText, FormattedText, Image, URL, Color, Font }
    public enum HeaderClickAction { Default, Select, SortSingle, SortMulti, ExternalSortSingle, ExternalSortMulti }
    public enum RefreshRow { RefreshDisplay, FireInitializeRow, ReloadData }
    public enum RowSizing { Default, Fixed, Free, Sychronized, AutoFixed, AutoFree }
    public enum RowSizingArea { Default, RowSelectorsOnly, RowBordersOnly, EntireRow }
    public enum ScrollBounds { ScrollToLastItem, ScrollToFill }
    public enum ScrollStyle { Default, Immediate, Deferred }
    public enum Scrollbars { Default, None, Horizontal, Vertical, Both, Automatic }
    public enum SelectType { Default, None, Single, Extended, ExtendedAutoDrag, SingleAutoDrag }
    public enum TipStyle { Default, Show, Hide }
    public enum ViewStyleBand { Vertical, Horizontal, OutlookGroupBy }
    public enum ViewStyle { SingleBand, MultiBand }
    public enum LoadStyle { PreloadRows, LoadOnDemand }
    public enum SortIndicator { None, Ascending, Descending, Disabled }
    public enum Activation { AllowEdit, ActivateOnly, NoEdit, Disabled }
    public enum PosChanged { Moved, Sized, Swapped, HiddenStateChanged }
    public enum FilterComparisionOperator { Equals, NotEquals, LessThan, LessThanOrEqualTo, GreaterThan, GreaterThanOrEqualTo, Like, NotLike, Match, DoesNotMatch, Custom, StartsWith, Contains, EndsWith, DoesNotStartWith, DoesNotContain, DoesNotEndWith }
    [Flags] public enum FilterOperatorDropDownItems { None = 0, Equals = 1, NotEquals = 2, LessThan = 4, LessThanOrEqualTo = 8, GreaterThan = 16, GreaterThanOrEqualTo = 32, Like = 64, Match = 128, NotLike = 256, DoesNotMatch = 512, StartsWith = 1024, Contains = 2048, EndsWith = 4096, All = 0xFFFF }
    [Flags] public enum PropertyCategories { None = 0, Bands = 1, ColumnFilters = 2, ColScrollRegions = 4, General = 8, Groups = 16, MultiCellOperations = 32, Override = 64, RowScrollRegions = 128, SortedColumns = 256, Summaries = 512, UnboundColumns = 1024, ValueLists = 2048, AppearanceCollection = 4096, All = 0x1FFF }

    public partial class UltraGridOverride
    {
        Appearance rowAppearance, cellAppearance, headerAppearance;
        public Appearance RowAppearance { get { return rowAppearance ?? (rowAppearance = new Appearance()); } set { rowAppearance = value; } }
        public Appearance CellAppearance { get { return cellAppearance ?? (cellAppearance = new Appearance()); } set { cellAppearance = value; } }
        public Appearance HeaderAppearance { get { return headerAppearance ?? (headerAppearance = new Appearance()); } set { headerAppearance = value; } }
        public Appearance CardAreaAppearance { get; set; }
        public Appearance GroupByRowAppearance { get; set; }
        public Appearance TemplateAddRowAppearance { get; set; }
        public Appearance RowAlternateAppearance { get; set; }
        public Appearance SelectedRowAppearance { get; set; } = new Appearance();
        public Appearance ActiveRowAppearance { get; set; } = new Appearance();
        public Appearance ActiveCellAppearance { get; set; }
        public Appearance RowSelectorAppearance { get; set; }
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public int CellPadding { get; set; }
        public HeaderClickAction HeaderClickAction { get; set; }
        public HeaderStyle HeaderStyle { get; set; }
        public DefaultableBoolean RowSelectors { get; set; }
        public TipStyle TipStyleScroll { get; set; }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public AllowColMoving AllowColMoving { get; set; }
        public AllowColSwapping AllowColSwapping { get; set; }
        public AllowColSizing AllowColSizing { get; set; }
        public AllowAddNew AllowAddNew { get; set; }
        public DefaultableBoolean AllowDelete { get; set; }
        public DefaultableBoolean AllowUpdate { get; set; }
        public DefaultableBoolean SelectedAppearancesEnabled { get; set; }
        public DefaultableBoolean ActiveAppearancesEnabled { get; set; }
        public RowSizing RowSizing { get; set; }
        public RowSizingArea RowSizingArea { get; set; }
        public int DefaultRowHeight { get; set; }
        public int DefaultColWidth { get; set; }
        public SelectType SelectTypeRow { get; set; }
        public SelectType SelectTypeCell { get; set; }
        public SelectType SelectTypeCol { get; set; }
        public Activation CellActivation { get; set; }
        public DefaultableBoolean CellMultiLine { get; set; }
        public DefaultableBoolean WrapHeaderText { get; set; }
    }

    public partial class GroupByBox
    {
        public Appearance Appearance { get; set; }
        public Appearance BandLabelAppearance { get; set; }
        public Appearance PromptAppearance { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
        public bool Hidden { get; set; }
        public string Prompt { get; set; }
    }

    /// <summary>The grid's layout: bands, look settings, scroll regions; it saves and loads the column layout.</summary>
    public partial class UltraGridLayout
    {
        Appearance appearance;
        internal UltraGridLayout(UltraGridBase grid)
        {
            Grid = grid;
            Bands = new BandsCollection(this);
            ColScrollRegions = new ColScrollRegionsCollection(grid);
            RowScrollRegions = new RowScrollRegionsCollection(grid);
        }
        public UltraGridBase Grid { get; }
        public BandsCollection Bands { get; }
        public UltraGridOverride Override { get; } = new UltraGridOverride();
        public GroupByBox GroupByBox { get; } = new GroupByBox();
        public Appearance Appearance { get { return appearance ?? (appearance = new Appearance()); } set { appearance = value; } }
        public Appearance CaptionAppearance { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
        public DefaultableBoolean CaptionVisible { get; set; }
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public ScrollBounds ScrollBounds { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public ViewStyleBand ViewStyleBand { get; set; }
        public ViewStyle ViewStyle { get; set; }
        public AutoFitStyle AutoFitStyle { get; set; }
        public LoadStyle LoadStyle { get; set; }
        public Scrollbars Scrollbars { get; set; }
        public int InterBandSpacing { get; set; }
        public bool UseFixedHeaders { get; set; }
        public ColScrollRegionsCollection ColScrollRegions { get; }
        public RowScrollRegionsCollection RowScrollRegions { get; }
        public UIElement UIElement { get { return Grid.BuildUIElement(); } }

        const string Magic = "UltraGridLayout/1";
        public void Save(Stream stream) { Save(stream, PropertyCategories.All); }
        /// <summary>Writes each column's key, caption, width, hidden state, position and sort order.</summary>
        public void Save(Stream stream, PropertyCategories categories)
        {
            var w = new BinaryWriter(stream);
            w.Write(Magic);
            w.Write(Bands.Count);
            foreach (UltraGridBand b in Bands)
            {
                w.Write(b.Columns.Count);
                foreach (UltraGridColumn c in b.Columns)
                {
                    w.Write(c.Key ?? ""); w.Write(c.Header.Caption ?? ""); w.Write(c.Width); w.Write(c.Hidden);
                    w.Write(c.Header.VisiblePosition); w.Write((int)c.SortIndicator);
                }
                w.Write((categories & PropertyCategories.SortedColumns) != 0 ? b.SortedColumns.Count : 0);
                if ((categories & PropertyCategories.SortedColumns) != 0) foreach (UltraGridColumn c in b.SortedColumns) w.Write(c.Key);
            }
            w.Flush();
        }
        public void Load(Stream stream) { Load(stream, PropertyCategories.All); }
        public void Load(Stream stream, PropertyCategories categories)
        {
            var r = new BinaryReader(stream);
            if (r.ReadString() != Magic) throw new InvalidDataException("Not a grid layout.");
            int bands = r.ReadInt32();
            for (int bi = 0; bi < bands; bi++)
            {
                var band = bi < Bands.Count ? Bands[bi] : null;
                int cols = r.ReadInt32();
                for (int ci = 0; ci < cols; ci++)
                {
                    string key = r.ReadString(), caption = r.ReadString(); int width = r.ReadInt32(); bool hidden = r.ReadBoolean();
                    int pos = r.ReadInt32(); var sort = (SortIndicator)r.ReadInt32();
                    var c = band == null ? null : band.Columns.Exists(key) ? band.Columns[key] : null;
                    if (c == null) continue;
                    c.Header.Caption = caption; c.Width = width; c.Hidden = hidden; c.Header.VisiblePosition = pos; c.SortIndicatorValue = sort;
                }
                int sorted = r.ReadInt32();
                var keys = new List<string>();
                for (int i = 0; i < sorted; i++) keys.Add(r.ReadString());
                if (band != null && (categories & PropertyCategories.SortedColumns) != 0)
                    band.SortedColumns.Set(keys.Where(band.Columns.Exists).Select(k => band.Columns[k]));
            }
            Grid.LayoutChanged();
        }
    }

    public partial class BandsCollection : IEnumerable<UltraGridBand>
    {
        readonly List<UltraGridBand> list = new List<UltraGridBand>();
        internal BandsCollection(UltraGridLayout layout) { list.Add(new UltraGridBand(layout, 0)); }
        public int Count { get { return list.Count; } }
        public UltraGridBand this[int index] { get { return list[index]; } }
        public IEnumerator<UltraGridBand> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class UltraGridBand
    {
        internal UltraGridBand(UltraGridLayout layout, int index)
        {
            Layout = layout; Index = index;
            Columns = new ColumnsCollection(this);
            SortedColumns = new SortedColumnsCollection(this);
            ColumnFilters = new ColumnFiltersCollection(this);
        }
        public UltraGridLayout Layout { get; }
        public int Index { get; }
        public string Key { get; set; }
        public ColumnsCollection Columns { get; }
        public SortedColumnsCollection SortedColumns { get; }
        public ColumnFiltersCollection ColumnFilters { get; }
        public UltraGridOverride Override { get { return Layout.Override; } }
        public bool ColHeadersVisible { get; set; } = true;
        public bool Hidden { get; set; }
        internal UltraGridBase Grid { get { return Layout.Grid; } }
    }

    public partial class ColumnsCollection : IEnumerable<UltraGridColumn>
    {
        readonly List<UltraGridColumn> list = new List<UltraGridColumn>();
        internal ColumnsCollection(UltraGridBand band) { Band = band; }
        public UltraGridBand Band { get; }
        public int Count { get { return list.Count; } }
        public UltraGridColumn this[int index] { get { return list[index]; } }
        public UltraGridColumn this[string key]
        {
            get { var c = list.FirstOrDefault(x => string.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase)); if (c == null) throw new ArgumentException("Key not found: " + key); return c; }
        }
        public UltraGridColumn[] All { get { return list.ToArray(); } }
        public bool Exists(string key) { return list.Any(x => string.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase)); }
        public int IndexOf(string key) { return list.FindIndex(x => string.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase)); }
        public int IndexOf(UltraGridColumn c) { return list.IndexOf(c); }
        /// <summary>Adds an unbound column, whose cells hold their own values.</summary>
        public UltraGridColumn Add(string key) { return Add(key, key); }
        public UltraGridColumn Add(string key, string caption) { var c = new UltraGridColumn(Band, key, typeof(string)); c.Header.Caption = caption; Insert(c); Band.Grid.LayoutChanged(); return c; }
        internal void Insert(UltraGridColumn c) { c.Index = list.Count; c.Header.VisiblePosition = list.Count; list.Add(c); }
        public void Remove(UltraGridColumn c) { list.Remove(c); for (int i = 0; i < list.Count; i++) list[i].Index = i; Band.Grid.LayoutChanged(); }
        internal void ClearBound() { list.RemoveAll(c => c.IsBound); for (int i = 0; i < list.Count; i++) list[i].Index = i; }
        public void ClearUnbound() { list.RemoveAll(c => !c.IsBound); for (int i = 0; i < list.Count; i++) list[i].Index = i; Band.Grid.LayoutChanged(); }
        public IEnumerator<UltraGridColumn> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class ColumnHeader
    {
        string caption;
        int visiblePosition;
        internal ColumnHeader(UltraGridColumn column) { Column = column; }
        public UltraGridColumn Column { get; }
        public string Caption { get { return caption ?? Column.Key; } set { caption = value; Column.Changed(); } }
        public int VisiblePosition { get { return visiblePosition; } set { visiblePosition = value; Column.Changed(); } }
        public bool Fixed { get; set; }
        public object Tag { get; set; }
        Appearance appearance;
        public Appearance Appearance { get { return appearance ?? (appearance = new Appearance()); } set { appearance = value; } }
        public string ToolTipText { get; set; }
    }

    public partial class UltraGridColumn
    {
        bool hidden;
        int width = 100, minWidth, maxWidth;
        internal UltraGridColumn(UltraGridBand band, string key, Type dataType) { Band = band; Key = key; DataType = dataType ?? typeof(object); Header = new ColumnHeader(this); }
        public UltraGridBand Band { get; }
        public string Key { get; set; }
        public int Index { get; internal set; }
        public Type DataType { get; internal set; }
        public ColumnHeader Header { get; }
        public object Tag { get; set; }
        public bool Hidden { get { return hidden; } set { hidden = value; Changed(); } }
        public int Width { get { return width; } set { width = value; Changed(); } }
        public int MinWidth { get { return minWidth; } set { minWidth = value; Changed(); } }
        public int MaxWidth { get { return maxWidth; } set { maxWidth = value; Changed(); } }
        public IComparer SortComparer { get; set; }
        public FilterOperatorDropDownItems FilterOperatorDropDownItems { get; set; } = FilterOperatorDropDownItems.All;
        Appearance cellAppearance;
        public Appearance CellAppearance { get { return cellAppearance ?? (cellAppearance = new Appearance()); } set { cellAppearance = value; } }
        public ColumnStyle Style { get; set; }
        public DefaultableBoolean AllowGroupBy { get; set; }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public Activation CellActivation { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public object ValueList { get; set; }
        public string Format { get; set; }
        public string NullText { get; set; }
        public DefaultableBoolean CellMultiLine { get; set; }
        public bool AutoEdit { get; set; }
        public object DefaultCellValue { get; set; }
        internal SortIndicator SortIndicatorValue;
        /// <summary>Setting it sorts by this column alone (through the band's sorted columns).</summary>
        public SortIndicator SortIndicator
        {
            get { return SortIndicatorValue; }
            set
            {
                if (value == SortIndicator.Ascending || value == SortIndicator.Descending) Band.SortedColumns.Add(this, value == SortIndicator.Descending);
                else { SortIndicatorValue = value; Band.SortedColumns.Remove(this); }
            }
        }
        public bool IsBound { get { return Descriptor != null || DataColumn != null; } }
        internal PropertyDescriptor Descriptor;
        internal UltraDataColumn DataColumn;
        internal void Changed() { Band.Grid.ColumnChanged(this); }
        public void PerformAutoResize() { Band.Grid.AutoResize(this); }
        public void PerformAutoResize(int rows) { PerformAutoResize(); }
        public override string ToString() { return Key; }
    }

    public partial class SortedColumnsCollection : IEnumerable<UltraGridColumn>
    {
        List<UltraGridColumn> list = new List<UltraGridColumn>();
        readonly UltraGridBand band;
        internal SortedColumnsCollection(UltraGridBand band) { this.band = band; }
        internal SortedColumnsCollection(IEnumerable<UltraGridColumn> cols) { list.AddRange(cols); }
        public int Count { get { return list.Count; } }
        public UltraGridColumn this[int index] { get { return list[index]; } }
        /// <summary>Sorts by the column too, through BeforeSortChange like a header click.</summary>
        public int Add(UltraGridColumn column, bool descending) { return Add(column, descending, false); }
        public int Add(string key, bool descending) { return Add(band.Columns[key], descending); }
        public int Add(UltraGridColumn column, bool descending, bool groupBy)
        {
            var cols = list.Where(c => c != column).ToList();
            cols.Add(column);
            var dirs = cols.ToDictionary(c => c, c => c == column ? (descending ? SortIndicator.Descending : SortIndicator.Ascending) : c.SortIndicatorValue);
            band.Grid.ChangeSort(band, cols, dirs);
            return list.IndexOf(column);
        }
        public void Remove(UltraGridColumn column) { if (!list.Contains(column)) return; var cols = list.Where(c => c != column).ToList(); band.Grid.ChangeSort(band, cols, cols.ToDictionary(c => c, c => c.SortIndicatorValue)); }
        public void Clear() { foreach (var c in list) c.SortIndicatorValue = SortIndicator.None; list.Clear(); band?.Grid.LayoutChanged(); }
        public bool Contains(UltraGridColumn c) { return list.Contains(c); }
        internal void Set(IEnumerable<UltraGridColumn> cols) { list = cols.ToList(); }
        public IEnumerator<UltraGridColumn> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class UltraGridRow
    {
        bool hidden;
        int height;
        Appearance appearance;
        internal UltraGridRow(UltraGridBand band, object listObject, int listIndex) { Band = band; ListObject = listObject; ListIndex = listIndex; Cells = new CellsCollection(this); }
        public UltraGridBand Band { get; }
        public object ListObject { get; internal set; }
        public int ListIndex { get; internal set; }
        public int Index { get { return ParentCollection == null ? -1 : ParentCollection.IndexOf(this); } }
        public RowsCollection ParentCollection { get; internal set; }
        public CellsCollection Cells { get; }
        public object Tag { get; set; }
        public Appearance Appearance { get { return appearance ?? (appearance = new Appearance()); } set { appearance = value; Refresh(); } }
        public bool HasAppearance { get { return appearance != null; } }
        public int Height { get { return height > 0 ? height : Band.Override.DefaultRowHeight; } set { height = value; Refresh(); } }
        internal bool HasHeight { get { return height > 0; } }
        public bool Hidden { get { return hidden; } set { hidden = value; Band.Grid.RowsChanged(); } }
        public bool IsFilteredOut { get; internal set; }
        public bool IsDataRow { get { return true; } }
        public bool Selected
        {
            get { return Band.Grid.SelectedRowList.Contains(this); }
            set { var l = Band.Grid.SelectedRowList.ToList(); if (value && !l.Contains(this)) l.Add(this); else if (!value) l.Remove(this); Band.Grid.ChangeSelection(l); }
        }
        public bool Activated { get { return Band.Grid.ActiveRow == this; } set { if (value) Band.Grid.ActiveRow = this; else if (Activated) Band.Grid.ActiveRow = null; } }
        public object GetCellValue(UltraGridColumn column) { return Cells[column].Value; }
        public object GetCellValue(string key) { return Cells[key].Value; }
        public void Refresh() { Band.Grid.RefreshRow(this); }
        public void Refresh(RefreshRow action) { if (action == RefreshRow.FireInitializeRow) Band.Grid.FireInitializeRow(this, true); Refresh(); }
        public bool Delete() { return Delete(true); }
        public bool Delete(bool displayPrompt) { return Band.Grid.DeleteRows(new[] { this }, displayPrompt); }
        public void Update() { }
        public bool IsActiveRow { get { return Activated; } }
    }

    public partial class RowsCollection : IEnumerable<UltraGridRow>
    {
        internal List<UltraGridRow> List = new List<UltraGridRow>();
        internal RowsCollection(UltraGridBand band) { Band = band; }
        public UltraGridBand Band { get; }
        public int Count { get { return List.Count; } }
        public UltraGridRow this[int index] { get { return List[index]; } }
        public int IndexOf(UltraGridRow row) { return List.IndexOf(row); }
        public int VisibleRowCount { get { return List.Count(r => !r.Hidden && !r.IsFilteredOut); } }
        public void Refresh(RefreshRow action)
        {
            if (action == RefreshRow.FireInitializeRow) foreach (var r in List) Band.Grid.FireInitializeRow(r, true);
            Band.Grid.RefreshRows(action == RefreshRow.ReloadData);
        }
        public UltraGridRow GetRowWithListIndex(int listIndex) { return List.FirstOrDefault(r => r.ListIndex == listIndex); }
        public IEnumerator<UltraGridRow> GetEnumerator() { return List.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return List.GetEnumerator(); }
    }

    public partial class UltraGridCell
    {
        object own;
        bool hasOwn;
        Appearance appearance;
        internal UltraGridCell(UltraGridRow row, UltraGridColumn column) { Row = row; Column = column; }
        public UltraGridRow Row { get; }
        public UltraGridColumn Column { get; }
        public UltraGridBand Band { get { return Row.Band; } }
        /// <summary>The value from the row's list object (or the cell itself for an unbound column).</summary>
        public object Value
        {
            get
            {
                if (Column.DataColumn != null && Row.ListObject is UltraDataRow dr) return dr.GetCellValue(Column.DataColumn);
                if (Column.Descriptor != null && Row.ListObject != null) return Column.Descriptor.GetValue(Row.ListObject);
                return hasOwn ? own : Column.DefaultCellValue;
            }
            set
            {
                if (Column.DataColumn != null && Row.ListObject is UltraDataRow dr) dr.SetCellValue(Column.DataColumn, value);
                else if (Column.Descriptor != null && Row.ListObject != null && !Column.Descriptor.IsReadOnly)
                {
                    var v = value == null || Column.DataType.IsInstanceOfType(value) || value == DBNull.Value ? value : Convert.ChangeType(value, Nullable.GetUnderlyingType(Column.DataType) ?? Column.DataType);
                    // an unchanged value is not written back (a row being added to a data view is not edited again while it is added)
                    if (!Equals(Column.Descriptor.GetValue(Row.ListObject), v)) Column.Descriptor.SetValue(Row.ListObject, v);
                }
                else { own = value; hasOwn = true; }
                Row.Refresh();
            }
        }
        public object OriginalValue { get { return Value; } }
        public string Text { get { var v = Value; return v == null || v == DBNull.Value ? "" : Convert.ToString(v); } }
        public Appearance Appearance { get { return appearance ?? (appearance = new Appearance()); } set { appearance = value; Row.Refresh(); } }
        public bool HasAppearance { get { return appearance != null; } }
        public string ToolTipText { get; set; }
        public object Tag { get; set; }
        public Activation Activation { get; set; }
        public bool Selected { get; set; }
        public ColumnStyle Style { get; set; }
        public object ValueListResolved { get { return Column.ValueList; } }
        public bool Activate() { Row.Band.Grid.ActiveRow = Row; return true; }
        public void Refresh() { Row.Refresh(); }
    }

    public partial class CellsCollection : IEnumerable<UltraGridCell>
    {
        readonly UltraGridRow row;
        readonly Dictionary<UltraGridColumn, UltraGridCell> cells = new Dictionary<UltraGridColumn, UltraGridCell>();
        internal CellsCollection(UltraGridRow row) { this.row = row; }
        public int Count { get { return row.Band.Columns.Count; } }
        public UltraGridCell this[UltraGridColumn column] { get { UltraGridCell c; if (!cells.TryGetValue(column, out c)) cells[column] = c = new UltraGridCell(row, column); return c; } }
        public UltraGridCell this[int index] { get { return this[row.Band.Columns[index]]; } }
        public UltraGridCell this[string key] { get { return this[row.Band.Columns[key]]; } }
        public bool Exists(string key) { return row.Band.Columns.Exists(key); }
        public IEnumerator<UltraGridCell> GetEnumerator() { return row.Band.Columns.Select(c => this[c]).GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public partial class Selected
    {
        internal Selected(SelectedRowsCollection rows) { Rows = rows; }
        public SelectedRowsCollection Rows { get; }
        public SelectedCellsCollection Cells { get; } = new SelectedCellsCollection();
        public SelectedColsCollection Columns { get; } = new SelectedColsCollection();
    }
    public partial class SelectedCellsCollection : List<UltraGridCell> { }
    public partial class SelectedColsCollection : List<ColumnHeader> { }

    public partial class SelectedRowsCollection : IEnumerable<UltraGridRow>
    {
        readonly UltraGridBase grid;
        readonly List<UltraGridRow> detached;
        internal SelectedRowsCollection(UltraGridBase grid) { this.grid = grid; }
        internal SelectedRowsCollection(List<UltraGridRow> rows) { detached = rows; }
        List<UltraGridRow> Items { get { return detached ?? grid.SelectedRowList; } }
        public int Count { get { return Items.Count; } }
        public UltraGridRow this[int index] { get { return Items[index]; } }
        public void Clear() { if (detached != null) detached.Clear(); else grid.ChangeSelection(new List<UltraGridRow>()); }
        public int Add(UltraGridRow row) { if (detached != null) detached.Add(row); else if (!Items.Contains(row)) grid.ChangeSelection(Items.Concat(new[] { row }).ToList()); return Items.IndexOf(row); }
        public void AddRange(UltraGridRow[] rows) { if (detached != null) detached.AddRange(rows); else grid.ChangeSelection(Items.Union(rows).ToList()); }
        public void Remove(UltraGridRow row) { if (detached != null) detached.Remove(row); else grid.ChangeSelection(Items.Where(r => r != row).ToList()); }
        public bool Contains(UltraGridRow row) { return Items.Contains(row); }
        public IEnumerator<UltraGridRow> GetEnumerator() { return Items.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public partial class FilterCondition
    {
        public FilterCondition() { }
        public FilterCondition(FilterComparisionOperator op, object compareValue) { ComparisionOperator = op; CompareValue = compareValue; }
        public FilterCondition(UltraGridColumn column, FilterComparisionOperator op, object compareValue) : this(op, compareValue) { Column = column; }
        public UltraGridColumn Column { get; set; }
        public FilterComparisionOperator ComparisionOperator { get; set; }
        public object CompareValue { get; set; }
        public virtual bool MeetsCriteria(UltraGridRow row)
        {
            var v = row.Cells[Column].Value;
            string s = v == null ? "" : v.ToString(), t = CompareValue == null ? "" : CompareValue.ToString();
            int cmp = v is IComparable c && CompareValue != null && v.GetType() == CompareValue.GetType() ? c.CompareTo(CompareValue) : string.Compare(s, t, StringComparison.CurrentCultureIgnoreCase);
            switch (ComparisionOperator)
            {
                case FilterComparisionOperator.Equals: return cmp == 0;
                case FilterComparisionOperator.NotEquals: return cmp != 0;
                case FilterComparisionOperator.LessThan: return cmp < 0;
                case FilterComparisionOperator.LessThanOrEqualTo: return cmp <= 0;
                case FilterComparisionOperator.GreaterThan: return cmp > 0;
                case FilterComparisionOperator.GreaterThanOrEqualTo: return cmp >= 0;
                case FilterComparisionOperator.StartsWith: return s.StartsWith(t, StringComparison.CurrentCultureIgnoreCase);
                case FilterComparisionOperator.EndsWith: return s.EndsWith(t, StringComparison.CurrentCultureIgnoreCase);
                case FilterComparisionOperator.Contains: case FilterComparisionOperator.Like: return s.IndexOf(t, StringComparison.CurrentCultureIgnoreCase) >= 0;
                case FilterComparisionOperator.DoesNotContain: case FilterComparisionOperator.NotLike: return s.IndexOf(t, StringComparison.CurrentCultureIgnoreCase) < 0;
                default: return true;
            }
        }
    }

    public partial class FilterConditionsCollection : IEnumerable<FilterCondition>
    {
        readonly List<FilterCondition> list = new List<FilterCondition>();
        readonly ColumnFilter owner;
        internal FilterConditionsCollection(ColumnFilter owner) { this.owner = owner; }
        public int Count { get { return list.Count; } }
        public FilterCondition this[int index] { get { return list[index]; } }
        public int Add(FilterCondition c) { if (c.Column == null) c.Column = owner.Column; list.Add(c); owner.Changed(); return list.Count - 1; }
        public int Add(FilterComparisionOperator op, object value) { return Add(new FilterCondition(owner.Column, op, value)); }
        public void Clear() { list.Clear(); owner.Changed(); }
        public IEnumerator<FilterCondition> GetEnumerator() { return list.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public partial class ColumnFilter
    {
        internal ColumnFilter(UltraGridColumn column) { Column = column; FilterConditions = new FilterConditionsCollection(this); }
        public UltraGridColumn Column { get; }
        public FilterConditionsCollection FilterConditions { get; }
        internal void Changed() { Column.Band.Grid.ApplyFilters(); }
        public bool MeetsCriteria(UltraGridRow row) { return FilterConditions.All(c => c.MeetsCriteria(row)); }
        public void ClearFilterConditions() { FilterConditions.Clear(); }
    }

    public partial class ColumnFiltersCollection : IEnumerable<ColumnFilter>
    {
        readonly Dictionary<UltraGridColumn, ColumnFilter> filters = new Dictionary<UltraGridColumn, ColumnFilter>();
        readonly UltraGridBand band;
        internal ColumnFiltersCollection(UltraGridBand band) { this.band = band; }
        public ColumnFilter this[UltraGridColumn column] { get { ColumnFilter f; if (!filters.TryGetValue(column, out f)) filters[column] = f = new ColumnFilter(column); return f; } }
        public ColumnFilter this[string key] { get { return this[band.Columns[key]]; } }
        public ColumnFilter this[int index] { get { return this[band.Columns[index]]; } }
        public void ClearAllFilters() { foreach (var f in filters.Values.ToList()) f.FilterConditions.Clear(); }
        public IEnumerator<ColumnFilter> GetEnumerator() { return filters.Values.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public partial class ColScrollRegion
    {
        readonly UltraGridBase grid;
        internal ColScrollRegion(UltraGridBase grid) { this.grid = grid; }
        public int Width { get { return grid.DataAreaWidth; } }
        public int Position { get; set; }
        public RowColRegionIntersectionUIElement GetUIElement(RowScrollRegion rsr) { return (RowColRegionIntersectionUIElement)grid.BuildUIElement().GetDescendant(typeof(RowColRegionIntersectionUIElement)); }
    }
    public partial class RowScrollRegion
    {
        internal RowScrollRegion() { }
        public void ScrollRowIntoView(UltraGridRow row) { row.Band.Grid.ScrollIntoView(row); }
    }
    public partial class ColScrollRegionsCollection : IEnumerable<ColScrollRegion>
    {
        readonly List<ColScrollRegion> list = new List<ColScrollRegion>();
        internal ColScrollRegionsCollection(UltraGridBase grid) { list.Add(new ColScrollRegion(grid)); }
        public int Count { get { return list.Count; } }
        public ColScrollRegion this[int i] { get { return list[i]; } }
        public IEnumerator<ColScrollRegion> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }
    public partial class RowScrollRegionsCollection : IEnumerable<RowScrollRegion>
    {
        readonly List<RowScrollRegion> list = new List<RowScrollRegion> { new RowScrollRegion() };
        internal RowScrollRegionsCollection(UltraGridBase grid) { }
        public int Count { get { return list.Count; } }
        public RowScrollRegion this[int i] { get { return list[i]; } }
        public IEnumerator<RowScrollRegion> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }

    public partial class UltraGridUIElement : UIElement { public UltraGridUIElement() : base(null) { } }
    public partial class DataAreaUIElement : UIElement { public DataAreaUIElement(UIElement parent) : base(parent) { } }
    public partial class RowColRegionIntersectionUIElement : UIElement { public RowColRegionIntersectionUIElement(UIElement parent) : base(parent) { } }
    public partial class RowUIElement : UIElement { public RowUIElement(UIElement parent) : base(parent) { } }
    public partial class CellUIElement : UIElement { public CellUIElement(UIElement parent) : base(parent) { } }
    public partial class HeaderUIElement : UIElement { public HeaderUIElement(UIElement parent) : base(parent) { } }
    public partial class ColScrollbarUIElement : UIElement { public ColScrollbarUIElement(UIElement parent) : base(parent) { } }
    public partial class RowScrollbarUIElement : UIElement { public RowScrollbarUIElement(UIElement parent) : base(parent) { } }

    public partial class InitializeLayoutEventArgs : EventArgs { public InitializeLayoutEventArgs(UltraGridLayout layout) { Layout = layout; } public UltraGridLayout Layout { get; } }
    public partial class InitializeRowEventArgs : EventArgs { public InitializeRowEventArgs(UltraGridRow row, bool re) { Row = row; ReInitialize = re; } public UltraGridRow Row { get; } public bool ReInitialize { get; } }
    public partial class CellEventArgs : EventArgs { public CellEventArgs(UltraGridCell cell) { Cell = cell; } public UltraGridCell Cell { get; } }
    public partial class CancelableCellEventArgs : CancelEventArgs { public CancelableCellEventArgs(UltraGridCell cell) { Cell = cell; } public UltraGridCell Cell { get; } }
    public partial class ClickCellEventArgs : EventArgs { public ClickCellEventArgs(UltraGridCell cell) { Cell = cell; } public UltraGridCell Cell { get; } }
    public partial class DoubleClickCellEventArgs : EventArgs { public DoubleClickCellEventArgs(UltraGridCell cell) { Cell = cell; } public UltraGridCell Cell { get; } }
    public partial class DoubleClickRowEventArgs : EventArgs { public DoubleClickRowEventArgs(UltraGridRow row) { Row = row; } public UltraGridRow Row { get; } }
    public partial class RowEventArgs : EventArgs { public RowEventArgs(UltraGridRow row) { Row = row; } public UltraGridRow Row { get; } }
    public partial class BeforeSelectChangeEventArgs : CancelEventArgs { public BeforeSelectChangeEventArgs(Type type, Selected newSelections) { Type = type; NewSelections = newSelections; } public Type Type { get; } public Selected NewSelections { get; } }
    public partial class AfterSelectChangeEventArgs : EventArgs { public AfterSelectChangeEventArgs(Type type) { Type = type; } public Type Type { get; } }
    public partial class BeforeSortChangeEventArgs : CancelEventArgs { public BeforeSortChangeEventArgs(UltraGridBand band, SortedColumnsCollection cols) { Band = band; SortedColumns = cols; } public UltraGridBand Band { get; } public SortedColumnsCollection SortedColumns { get; } }
    public partial class BandEventArgs : EventArgs { public BandEventArgs(UltraGridBand band) { Band = band; } public UltraGridBand Band { get; } }
    public partial class ColScrollRegionEventArgs : EventArgs { public ColScrollRegionEventArgs(ColScrollRegion region) { ColScrollRegion = region; } public ColScrollRegion ColScrollRegion { get; } }
    public partial class AfterColPosChangedEventArgs : EventArgs { public AfterColPosChangedEventArgs(PosChanged pos, ColumnHeader[] headers) { PosChanged = pos; ColumnHeaders = headers; } public PosChanged PosChanged { get; } public ColumnHeader[] ColumnHeaders { get; } }
    public partial class BeforeRowsDeletedEventArgs : CancelEventArgs { public BeforeRowsDeletedEventArgs(UltraGridRow[] rows, bool prompt) { Rows = rows; DisplayPromptMsg = prompt; } public UltraGridRow[] Rows { get; } public bool DisplayPromptMsg { get; set; } }
    public partial class BeforeRowFilterDropDownPopulateEventArgs : EventArgs
    {
        public BeforeRowFilterDropDownPopulateEventArgs(UltraGridColumn column, ValueList list, UltraGridRow[] rows) { Column = column; ValueList = list; Rows = rows; }
        public UltraGridColumn Column { get; } public ValueList ValueList { get; } public UltraGridRow[] Rows { get; } public bool Handled { get; set; }
    }
    public partial class AfterRowFilterChangedEventArgs : EventArgs { public AfterRowFilterChangedEventArgs(UltraGridColumn column, ColumnFilter filter) { Column = column; NewColumnFilter = filter; } public UltraGridColumn Column { get; } public ColumnFilter NewColumnFilter { get; } }
}
