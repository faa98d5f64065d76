using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Runtime.Serialization;
using Syncfusion.Grouping;
using Syncfusion.Styles;
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Web.UI.WebControls.Shared;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>The table-wide options of the grid: row heights, the row header, selection and hover.</summary>
    [TypeConverter(typeof(GridTableOptionsStyleInfoConverter))]
    public class GridTableOptionsStyleInfo : StyleInfoBase
    {
        static readonly StaticData sd = new StaticData(typeof(GridTableOptionsStyleInfoStore), typeof(GridTableOptionsStyleInfo), false);
        public static readonly StyleInfoProperty RecordRowHeightProperty = sd.CreateStyleInfoProperty(typeof(int), "RecordRowHeight");
        public static readonly StyleInfoProperty ColumnHeaderRowHeightProperty = sd.CreateStyleInfoProperty(typeof(int), "ColumnHeaderRowHeight");
        public static readonly StyleInfoProperty CaptionRowHeightProperty = sd.CreateStyleInfoProperty(typeof(int), "CaptionRowHeight");
        public static readonly StyleInfoProperty ShowRowHeaderProperty = sd.CreateStyleInfoProperty(typeof(bool), "ShowRowHeader");
        public static readonly StyleInfoProperty RowHeaderWidthProperty = sd.CreateStyleInfoProperty(typeof(int), "RowHeaderWidth");
        public static readonly StyleInfoProperty IndentWidthProperty = sd.CreateStyleInfoProperty(typeof(int), "IndentWidth");
        public static readonly StyleInfoProperty AllowDragColumnsProperty = sd.CreateStyleInfoProperty(typeof(bool), "AllowDragColumns");
        public static readonly StyleInfoProperty AllowSortColumnsProperty = sd.CreateStyleInfoProperty(typeof(bool), "AllowSortColumns");
        public static readonly StyleInfoProperty AllowHoverProperty = sd.CreateStyleInfoProperty(typeof(bool), "AllowHover");
        public static readonly StyleInfoProperty ListBoxSelectionModeProperty = sd.CreateStyleInfoProperty(typeof(SelectionMode), "ListBoxSelectionMode");
        public static readonly StyleInfoProperty RecordMouseHoverColorProperty = sd.CreateStyleInfoProperty(typeof(Color), "RecordMouseHoverColor");
        public static readonly StyleInfoProperty SelectionBackColorProperty = sd.CreateStyleInfoProperty(typeof(Color), "SelectionBackColor");
        public static readonly StyleInfoProperty SelectionTextColorProperty = sd.CreateStyleInfoProperty(typeof(Color), "SelectionTextColor");
        public static readonly StyleInfoProperty SelectionUnfocusedBackColorProperty = sd.CreateStyleInfoProperty(typeof(Color), "SelectionUnfocusedBackColor");
        public static readonly StyleInfoProperty SelectionUnfocusedTextColorProperty = sd.CreateStyleInfoProperty(typeof(Color), "SelectionUnfocusedTextColor");

        public GridTableOptionsStyleInfo() : base(new GridTableOptionsStyleInfoStore()) { }

        /// <summary>The options a new grid starts from.</summary>
        public static GridTableOptionsStyleInfo Default { get; private set; } = new GridTableOptionsStyleInfo();
        public static void Reset() { Default = new GridTableOptionsStyleInfo(); }

        public int RecordRowHeight { get { return GetValue(RecordRowHeightProperty, 21); } set { SetValue(RecordRowHeightProperty, value); } }
        public int ColumnHeaderRowHeight { get { return GetValue(ColumnHeaderRowHeightProperty, 21); } set { SetValue(ColumnHeaderRowHeightProperty, value); } }
        public int CaptionRowHeight { get { return GetValue(CaptionRowHeightProperty, 21); } set { SetValue(CaptionRowHeightProperty, value); } }
        public bool ShowRowHeader { get { return GetValue(ShowRowHeaderProperty, true); } set { SetValue(ShowRowHeaderProperty, value); } }
        public int RowHeaderWidth { get { return GetValue(RowHeaderWidthProperty, 16); } set { SetValue(RowHeaderWidthProperty, value); } }
        public int RowHeaderColumnWidth { get { return RowHeaderWidth; } set { RowHeaderWidth = value; } }
        public int IndentWidth { get { return GetValue(IndentWidthProperty, 16); } set { SetValue(IndentWidthProperty, value); } }
        public bool AllowDragColumns { get { return GetValue(AllowDragColumnsProperty, true); } set { SetValue(AllowDragColumnsProperty, value); } }
        public bool AllowSortColumns { get { return GetValue(AllowSortColumnsProperty, true); } set { SetValue(AllowSortColumnsProperty, value); } }
        public bool AllowHover { get { return GetValue(AllowHoverProperty, false); } set { SetValue(AllowHoverProperty, value); } }
        public SelectionMode ListBoxSelectionMode { get { return GetValue(ListBoxSelectionModeProperty, SelectionMode.None); } set { SetValue(ListBoxSelectionModeProperty, value); } }
        public Color RecordMouseHoverColor { get { return GetValue(RecordMouseHoverColorProperty, Color.Empty); } set { SetValue(RecordMouseHoverColorProperty, value); } }
        public Color SelectionBackColor { get { return GetValue(SelectionBackColorProperty, Color.Empty); } set { SetValue(SelectionBackColorProperty, value); } }
        public Color SelectionTextColor { get { return GetValue(SelectionTextColorProperty, Color.Empty); } set { SetValue(SelectionTextColorProperty, value); } }
        public Color SelectionUnfocusedBackColor { get { return GetValue(SelectionUnfocusedBackColorProperty, Color.Empty); } set { SetValue(SelectionUnfocusedBackColorProperty, value); } }
        public Color SelectionUnfocusedTextColor { get { return GetValue(SelectionUnfocusedTextColorProperty, Color.Empty); } set { SetValue(SelectionUnfocusedTextColorProperty, value); } }

        [Serializable]
        private class GridTableOptionsStyleInfoStore : StyleInfoStore
        {
            protected override StaticData StaticDataStore { get { return sd; } }
            public override object Clone() { GridTableOptionsStyleInfoStore c = new GridTableOptionsStyleInfoStore(); CopyTo(c); return c; }
        }
    }

    /// <summary>The options of a level of groups: whether it shows its caption, column headers and filter bar.</summary>
    public class GridGroupOptionsStyleInfo : StyleInfoBase
    {
        static readonly StaticData sd = new StaticData(typeof(GridGroupOptionsStyleInfoStore), typeof(GridGroupOptionsStyleInfo), false);
        public static readonly StyleInfoProperty ShowCaptionProperty = sd.CreateStyleInfoProperty(typeof(bool), "ShowCaption");
        public static readonly StyleInfoProperty ShowColumnHeadersProperty = sd.CreateStyleInfoProperty(typeof(bool), "ShowColumnHeaders");
        public static readonly StyleInfoProperty CaptionTextProperty = sd.CreateStyleInfoProperty(typeof(string), "CaptionText");
        public static readonly StyleInfoProperty ShowFilterBarTextCellProperty = sd.CreateStyleInfoProperty(typeof(bool), "ShowFilterBarTextCell");
        public static readonly StyleInfoProperty ShowFilterEmptyOptionProperty = sd.CreateStyleInfoProperty(typeof(bool), "ShowFilterEmptyOption");
        public static readonly StyleInfoProperty AllowActiveFilteringModeProperty = sd.CreateStyleInfoProperty(typeof(bool), "AllowActiveFilteringMode");

        public GridGroupOptionsStyleInfo() : base(new GridGroupOptionsStyleInfoStore()) { }

        public bool ShowCaption { get { return GetValue(ShowCaptionProperty, true); } set { SetValue(ShowCaptionProperty, value); } }
        public bool ShowColumnHeaders { get { return GetValue(ShowColumnHeadersProperty, false); } set { SetValue(ShowColumnHeadersProperty, value); } }
        /// <summary>The caption of a group: {CategoryName} the grouped column's header, {Category} the group's value,
        /// {RecordCount} its records, {PageCount} the grid's pages.</summary>
        public string CaptionText { get { return GetValue(CaptionTextProperty, "{CategoryName}: {Category} - {RecordCount} Items"); } set { SetValue(CaptionTextProperty, value); } }
        public bool ShowFilterBarTextCell { get { return GetValue(ShowFilterBarTextCellProperty, false); } set { SetValue(ShowFilterBarTextCellProperty, value); } }
        public bool ShowFilterEmptyOption { get { return GetValue(ShowFilterEmptyOptionProperty, false); } set { SetValue(ShowFilterEmptyOptionProperty, value); } }
        public bool AllowActiveFilteringMode { get { return GetValue(AllowActiveFilteringModeProperty, false); } set { SetValue(AllowActiveFilteringModeProperty, value); } }

        [Serializable]
        private class GridGroupOptionsStyleInfoStore : StyleInfoStore
        {
            protected override StaticData StaticDataStore { get { return sd; } }
            public override object Clone() { GridGroupOptionsStyleInfoStore c = new GridGroupOptionsStyleInfoStore(); CopyTo(c); return c; }
        }
    }

    /// <summary>Where a table options style belongs.</summary>
    public class GridTableOptionsStyleInfoIdentity
    {
        public GridTableOptionsStyleInfoIdentity(IGridTableOptionsSource source) { Source = source; }
        public IGridTableOptionsSource Source { get; private set; }
    }

    /// <summary>Where a group options style belongs.</summary>
    public class GridGroupOptionsStyleInfoIdentity
    {
        public GridGroupOptionsStyleInfoIdentity(IGridGroupOptionsSource source) { Source = source; }
        public IGridGroupOptionsSource Source { get; private set; }
    }

    /// <summary>The style of a grid cell: the grid cell style with the web cell's CSS class and image.</summary>
    public class GridTableCellStyleInfo : GridStyleInfo
    {
        private readonly GridTableCellStyleInfoStore store;

        public GridTableCellStyleInfo() : this(new GridTableCellStyleInfoStore()) { }
        public GridTableCellStyleInfo(GridStyleInfoStore store)
        {
            this.store = store as GridTableCellStyleInfoStore ?? new GridTableCellStyleInfoStore();
            Interior = new Syncfusion.Drawing.BrushInfo(Color.White);
        }

        /// <summary>A style that shows another cell's style, with that cell's identity.</summary>
        public GridTableCellStyleInfo(GridTableCellViewStyleInfoIdentity view) : this()
        {
            CopyFrom(view.Style);
            CellValue = view.Style.CellValue;
            Identity = view.Identity;
        }

        public GridTableCellStyleInfoStore Store { get { return store; } }
        public GridTableCellStyleInfoIdentity TableCellIdentity { get { return Identity as GridTableCellStyleInfoIdentity; } }
        public string CssClass { get { return (string)store.GetValue(GridTableCellStyleInfoStore.CssClassProperty); } set { store.SetValue(GridTableCellStyleInfoStore.CssClassProperty, value); } }
        public string ImageUrl { get { return (string)store.GetValue(GridTableCellStyleInfoStore.ImageUrlProperty); } set { store.SetValue(GridTableCellStyleInfoStore.ImageUrlProperty, value); } }
        public Size ImageSize { get { return store.HasValue(GridTableCellStyleInfoStore.ImageSizeProperty) ? (Size)store.GetValue(GridTableCellStyleInfoStore.ImageSizeProperty) : Size.Empty; } set { store.SetValue(GridTableCellStyleInfoStore.ImageSizeProperty, value); } }
        public ImageSizeMode ImageSizeMode { get; set; }
        public Type CellValueType { get; set; }
        public int MaxLength { get; set; }
        public string Format { get; set; }
        public bool ReadOnly { get; set; }
        /// <summary>The values a list cell offers.</summary>
        public System.Collections.Specialized.StringCollection ChoiceList { get; set; }

        public GridMaskEditInfo MaskEdit { get; } = new GridMaskEditInfo();
        public GridCellValidateValueInfo ReadOnlyValidateValue { get; private set; } = new GridCellValidateValueInfo();
        /// <summary>The model of the cell's type, which fills a filter bar's choices.</summary>
        public object CellModel { get; set; }
        public bool HasBorders { get { return Borders.Top != null || Borders.Bottom != null || Borders.Left != null || Borders.Right != null; } }

        public CultureInfo GetCulture() { return CultureInfo.CurrentCulture; }
        public CultureInfo GetCulture(bool useCurrentCulture) { return useCurrentCulture ? CultureInfo.CurrentCulture : CultureInfo.InvariantCulture; }

        /// <summary>Sets the value from its text, read as the value's type.</summary>
        public void ApplyFormattedText(string text)
        {
            if (CellValueType == null || CellValueType == typeof(object) || CellValueType == typeof(string)) CellValue = text;
            else CellValue = string.IsNullOrEmpty(text) ? null : Convert.ChangeType(text, Nullable.GetUnderlyingType(CellValueType) ?? CellValueType, GetCulture());
        }

        /// <summary>Takes the values the other style has set.</summary>
        public void CopyFrom(GridTableCellStyleInfo other)
        {
            foreach (StyleInfoProperty sip in other.store.Properties)
                if (other.store.HasValue(sip)) store.SetValue(sip, other.store.GetValue(sip));
            if (other.BackColor != Color.Empty) { BackColor = other.BackColor; Interior = new Syncfusion.Drawing.BrushInfo(other.BackColor); }
            if (other.TextColor != Color.Empty) TextColor = other.TextColor;
            if (other.CellType != null) CellType = other.CellType;
            if (other.Format != null) Format = other.Format;
            ReadOnlyValidateValue = other.ReadOnlyValidateValue;
            if (other.MaskEdit.Mask != null) MaskEdit.Mask = other.MaskEdit.Mask;
        }
    }

    /// <summary>The identity of a style that shows another cell's style.</summary>
    public class GridTableCellViewStyleInfoIdentity
    {
        public GridTableCellViewStyleInfoIdentity(GridTableCellStyleInfo style, GridTableCellStyleInfoIdentity identity) { Style = style; Identity = identity; }
        public GridTableCellStyleInfo Style { get; private set; }
        public GridTableCellStyleInfoIdentity Identity { get; private set; }
    }

    /// <summary>The mask a masked edit cell takes.</summary>
    public class GridMaskEditInfo
    {
        public string Mask { get; set; }
    }

    /// <summary>The range and kind of value a cell accepts.</summary>
    public class GridCellValidateValueInfo
    {
        public GridCellValidateValueInfo() { Minimum = double.NaN; Maximum = double.NaN; }
        public bool NumberRequired { get; set; }
        public double Minimum { get; set; }
        public double Maximum { get; set; }
        public string ErrorMessage { get; set; }
    }

    /// <summary>Which cell a style is for: its kind, its row's element and its column.</summary>
    public class GridTableCellStyleInfoIdentity
    {
        public GridTableCellStyleInfoIdentity(GridTable table, Element displayElement, GridColumnDescriptor column, GridTableCellType tableCellType, int rowIndex, int colIndex)
        {
            Table = table;
            DisplayElement = displayElement;
            Column = column;
            TableCellType = tableCellType;
            RowIndex = rowIndex;
            ColIndex = colIndex;
        }

        public GridTable Table { get; private set; }
        public Element DisplayElement { get; private set; }
        public GridColumnDescriptor Column { get; private set; }
        public GridTableCellType TableCellType { get; private set; }
        public int RowIndex { get; private set; }
        public int ColIndex { get; private set; }
        public GridSummaryColumnDescriptor SummaryColumn { get; internal set; }
    }

    /// <summary>The styles of the kinds of cells, which each cell of that kind takes.</summary>
    [TypeConverter(typeof(GridTableCellAppearanceTypeConverter))]
    public class GridTableCellAppearance
    {
        private readonly Dictionary<GridTableCellType, GridTableCellStyleInfo> styles = new Dictionary<GridTableCellType, GridTableCellStyleInfo>();

        public event GridTableCellStyleInfoChangedEventHandler Changed;

        /// <summary>The property names a designer shows; all when null.</summary>
        public string[] PropertyFilter { get; set; }

        public GridTableCellStyleInfo this[GridTableCellType type]
        {
            get
            {
                GridTableCellStyleInfo s;
                if (!styles.TryGetValue(type, out s)) styles[type] = s = new GridTableCellStyleInfo();
                return s;
            }
        }

        public GridTableCellStyleInfo AnyRecordFieldCell { get { return this[GridTableCellType.AnyRecordFieldCell]; } }
        public GridTableCellStyleInfo RecordFieldCell { get { return this[GridTableCellType.RecordFieldCell]; } }
        public GridTableCellStyleInfo AlternateRecordFieldCell { get { return this[GridTableCellType.AlternateRecordFieldCell]; } }
        public GridTableCellStyleInfo ColumnHeaderCell { get { return this[GridTableCellType.ColumnHeaderCell]; } }
        public GridTableCellStyleInfo EmptyCell { get { return this[GridTableCellType.EmptyCell]; } }
        public GridTableCellStyleInfo GroupCaptionCell { get { return this[GridTableCellType.GroupCaptionCell]; } }
        public GridTableCellStyleInfo GroupHeaderRowHeaderCell { get { return this[GridTableCellType.GroupHeaderRowHeaderCell]; } }
        public GridTableCellStyleInfo SummaryFieldCell { get { return this[GridTableCellType.SummaryFieldCell]; } }
        public GridTableCellStyleInfo SummaryTitleCell { get { return this[GridTableCellType.SummaryTitleCell]; } }
        public GridTableCellStyleInfo SummaryEmptyCell { get { return this[GridTableCellType.SummaryEmptyCell]; } }

        /// <summary>Gives a cell the styles of its kind: the kind's group (record field, summary...) first.</summary>
        public void ApplyTo(GridTableCellStyleInfo style, GridTableCellType type)
        {
            GridTableCellStyleInfo s;
            if ((type == GridTableCellType.RecordFieldCell || type == GridTableCellType.AlternateRecordFieldCell)
                && styles.TryGetValue(GridTableCellType.AnyRecordFieldCell, out s)) style.CopyFrom(s);
            if (styles.TryGetValue(type, out s)) style.CopyFrom(s);
        }

        /// <summary>Takes the other appearance's styles: all of them, or only where this one has none.</summary>
        public void ModifyAppearance(GridTableCellAppearance other, StyleModifyType how)
        {
            foreach (KeyValuePair<GridTableCellType, GridTableCellStyleInfo> kv in other.styles)
            {
                if (how == StyleModifyType.TakeUnsetProperties && styles.ContainsKey(kv.Key)) continue;
                this[kv.Key].CopyFrom(kv.Value);
            }
            OnChanged();
        }

        public void InitializeFrom(GridTableCellAppearance other) { Reset(); ModifyAppearance(other, StyleModifyType.Override); }
        public void Reset() { styles.Clear(); OnChanged(); }

        private void OnChanged()
        {
            if (Changed != null) Changed(this, new GridTableCellStyleInfoChangedEventArgs(null));
        }
    }

    /// <summary>A named style the cells can take.</summary>
    public class GridTableBaseStyle
    {
        public GridTableBaseStyle() { }
        public GridTableBaseStyle(string name) { Name = name; }
        public string Name { get; set; }
        public GridTableCellStyleInfo StyleInfo { get; set; } = new GridTableCellStyleInfo();
    }

    public class GridTableBaseStyleCollection : List<GridTableBaseStyle> { }

    public class GridTableCellStyleInfoEventArgs : EventArgs
    {
        public GridTableCellStyleInfoEventArgs(GridTableCellStyleInfo style) { Style = style; }
        public GridTableCellStyleInfo Style { get; private set; }
        public GridTableCellStyleInfoIdentity TableCellIdentity { get { return Style.TableCellIdentity; } }
    }

    public class GridTableCellStyleInfoChangedEventArgs : EventArgs
    {
        public GridTableCellStyleInfoChangedEventArgs(GridTableCellStyleInfo style) { Style = style; }
        public GridTableCellStyleInfo Style { get; private set; }
    }

    /// <summary>The text of a cell, which a handler may give or read.</summary>
    public class GridCellTextEventArgs : CancelEventArgs
    {
        public GridCellTextEventArgs(GridTableCellStyleInfo style, string text) { Style = style; Text = text; }
        public GridTableCellStyleInfo Style { get; private set; }
        public string Text { get; set; }
        public bool Handled { get; set; }
    }

    public delegate void GridCellTextEventHandler(object sender, GridCellTextEventArgs e);
}
