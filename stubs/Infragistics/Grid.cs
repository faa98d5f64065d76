// Stand-in for the Infragistics.Win.UltraWinGrid controls: UltraGridBase binds a data source into bands,
// columns and rows; UltraGrid shows them in a virtual-mode DataGridView, UltraCombo in a ComboBox.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinDataSource;

namespace Infragistics.Win.UltraWinGrid
{
    public abstract partial class UltraGridBase : UserControl, ISupportInitialize
    {
        object dataSource;
        string dataMember = "";
        IBindingList hookedList;
        UltraDataSource hookedSource;
        UltraGridRow activeRow;
        int updating;
        internal readonly List<UltraGridRow> SelectedRowList = new List<UltraGridRow>();

        protected UltraGridBase()
        {
            DisplayLayout = new UltraGridLayout(this);
            Rows = new RowsCollection(DisplayLayout.Bands[0]);
            Selected = new Selected(new SelectedRowsCollection(this));
        }

        public UltraGridLayout DisplayLayout { get; }
        public RowsCollection Rows { get; }
        public Selected Selected { get; }
        public IUIElementDrawFilter DrawFilter { get; set; }
        public IUIElementCreationFilter CreationFilter { get; set; }
        public bool UseAppStyling { get; set; }
        public bool UseOsThemes { get; set; }
        public bool SyncWithCurrencyManager { get; set; }
        public bool UpdateMode { get; set; }

        public event EventHandler<InitializeLayoutEventArgs> InitializeLayout;
        public event EventHandler<InitializeRowEventArgs> InitializeRow;
        public event EventHandler<BeforeSelectChangeEventArgs> BeforeSelectChange;
        public event EventHandler<AfterSelectChangeEventArgs> AfterSelectChange;
        public event EventHandler<BeforeSortChangeEventArgs> BeforeSortChange;
        public event EventHandler<BandEventArgs> AfterSortChange;
        public event EventHandler AfterRowActivate;
        public event EventHandler<BeforeRowsDeletedEventArgs> BeforeRowsDeleted;
        public event EventHandler<RowEventArgs> AfterRowUpdate;
        public event EventHandler<BeforeRowFilterDropDownPopulateEventArgs> BeforeRowFilterDropDownPopulate;
        public event EventHandler<AfterRowFilterChangedEventArgs> AfterRowFilterChanged;

        // a data set without a data member shows its first table
        public object DataSource { get { return dataSource; } set { dataSource = value; if (value is System.Data.DataSet ds && dataMember == "" && ds.Tables.Count > 0) dataMember = ds.Tables[0].TableName; DataBind(); } }
        public string DataMember { get { return dataMember; } set { dataMember = value ?? ""; if (dataSource != null) DataBind(); } }
        public void SetDataBinding(object source, string member) { dataMember = member ?? ""; DataSource = source; }

        /// <summary>Builds the band's columns from the data source and its rows from the list.</summary>
        public void DataBind()
        {
            if (hookedList != null) hookedList.ListChanged -= List_ListChanged;
            if (hookedSource != null) hookedSource.Reset -= Source_Reset;
            hookedList = null; hookedSource = null;
            var band = DisplayLayout.Bands[0];
            var old = band.Columns.ToList();
            var cols = new List<UltraGridColumn>();
            Func<string, Type, UltraGridColumn> take = (key, type) =>
            {
                var c = old.FirstOrDefault(x => x.IsBound && x.Key == key) ?? new UltraGridColumn(band, key, type);
                c.DataType = type; c.Descriptor = null; c.DataColumn = null; cols.Add(c); return c;
            };
            if (dataSource is UltraDataSource uds)
            {
                hookedSource = uds; uds.Reset += Source_Reset;
                foreach (var dc in uds.Band.Columns) take(dc.Key, dc.DataType).DataColumn = dc;
            }
            else if (dataSource != null)
            {
                // (Mono's GetListItemProperties with a data member is not implemented: the member's list is taken first.)
                var list = ListBindingHelper.GetList(dataSource, dataMember);
                var itemType = ListBindingHelper.GetListItemType(list);
                if (itemType == typeof(string) || itemType.IsPrimitive) take("Value", itemType).Descriptor = new ListItemDescriptor(itemType);
                else foreach (PropertyDescriptor pd in ListBindingHelper.GetListItemProperties(list))
                    if (!typeof(IList).IsAssignableFrom(pd.PropertyType)) take(pd.Name, pd.PropertyType).Descriptor = pd;
                hookedList = ListBindingHelper.GetList(dataSource, dataMember) as IBindingList;
                if (hookedList != null) hookedList.ListChanged += List_ListChanged;
            }
            cols.AddRange(old.Where(c => !c.IsBound && !cols.Contains(c)));
            band.Columns.Reset(cols);
            BuildRows();
            InitializeLayout?.Invoke(this, new InitializeLayoutEventArgs(DisplayLayout));
            OnModelReset();
        }

        void Source_Reset(object sender, EventArgs e)
        {
            if (hookedSource.Band.Columns.Count != DisplayLayout.Bands[0].Columns.Count(c => c.DataColumn != null)) { DataBind(); return; }
            BuildRows(); OnModelReset();
        }
        void List_ListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.PropertyDescriptorAdded || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted || e.ListChangedType == ListChangedType.PropertyDescriptorChanged) { DataBind(); return; }
            if (e.ListChangedType == ListChangedType.ItemChanged) { var r = Rows.GetRowWithListIndex(e.NewIndex); if (r != null) { FireInitializeRow(r, true); RefreshRow(r); } return; }
            ListItemAdded(sender, e); BuildRows(); OnModelReset();
        }

        /// <summary>Makes one row per list item; a row whose list object stays keeps its identity.</summary>
        void BuildRows()
        {
            var band = DisplayLayout.Bands[0];
            var items = new List<object>();
            if (hookedSource != null) items.AddRange(hookedSource.Rows.Cast<object>());
            else if (dataSource != null && ListBindingHelper.GetList(dataSource, dataMember) is IEnumerable list) foreach (var o in list) items.Add(o);
            var known = new Dictionary<object, UltraGridRow>(new ReferenceComparer());
            foreach (var r in Rows.List) if (r.ListObject != null && !known.ContainsKey(r.ListObject)) known[r.ListObject] = r;
            var rows = new List<UltraGridRow>();
            var fresh = new List<UltraGridRow>();
            for (int i = 0; i < items.Count; i++)
            {
                UltraGridRow r;
                if (known.TryGetValue(items[i], out r)) { known.Remove(items[i]); r.ListIndex = i; }
                else { r = new UltraGridRow(band, items[i], i) { ParentCollection = Rows }; fresh.Add(r); }
                rows.Add(r);
            }
            Rows.List = rows;
            SelectedRowList.RemoveAll(r => !rows.Contains(r));
            if (activeRow != null && !rows.Contains(activeRow)) activeRow = null;
            InitializeFresh(fresh);
            if (!IsExternalSort) SortRows(band);
            ApplyFilterState();
        }
        class ReferenceComparer : IEqualityComparer<object>
        {
            public new bool Equals(object a, object b) { return ReferenceEquals(a, b); }
            public int GetHashCode(object o) { return System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(o); }
        }

        internal bool IsExternalSort
        {
            get { var a = DisplayLayout.Override.HeaderClickAction; return a == HeaderClickAction.ExternalSortMulti || a == HeaderClickAction.ExternalSortSingle; }
        }

        void SortRows(UltraGridBand band)
        {
            var sorted = band.SortedColumns.ToList();
            if (sorted.Count == 0) { Rows.List = Rows.List.OrderBy(r => r.ListIndex).ToList(); return; }
            Comparison<UltraGridRow> cmp = (a, b) =>
            {
                foreach (var c in sorted)
                {
                    int v = c.SortComparer != null ? c.SortComparer.Compare(a.Cells[c], b.Cells[c]) : CompareValues(a.Cells[c].Value, b.Cells[c].Value);
                    if (v != 0) return c.SortIndicator == SortIndicator.Descending ? -v : v;
                }
                return a.ListIndex.CompareTo(b.ListIndex);
            };
            var list = Rows.List.ToList();
            list.Sort(cmp);
            Rows.List = list;
        }
        static int CompareValues(object a, object b)
        {
            bool na = a == null || a == DBNull.Value, nb = b == null || b == DBNull.Value;
            if (na || nb) return na == nb ? 0 : na ? -1 : 1;
            if (a.GetType() == b.GetType() && a is IComparable c) return c.CompareTo(b);
            return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture);
        }

        /// <summary>A header click or SortedColumns change: asks BeforeSortChange, then sorts (unless the sort is external).</summary>
        internal void ChangeSort(UltraGridBand band, List<UltraGridColumn> cols, Dictionary<UltraGridColumn, SortIndicator> dirs)
        {
            var before = band.Columns.ToDictionary(c => c, c => c.SortIndicatorValue);
            foreach (var c in band.Columns) c.SortIndicatorValue = dirs.ContainsKey(c) ? dirs[c] : SortIndicator.None;
            var e = new BeforeSortChangeEventArgs(band, new SortedColumnsCollection(cols));
            BeforeSortChange?.Invoke(this, e);
            if (e.Cancel) { foreach (var kv in before) kv.Key.SortIndicatorValue = kv.Value; OnModelReset(); return; }
            band.SortedColumns.Set(cols);
            if (!IsExternalSort) SortRows(band);
            OnModelReset();
            AfterSortChange?.Invoke(this, new BandEventArgs(band));
        }

        /// <summary>The rows selected now become the given ones, through BeforeSelectChange and AfterSelectChange.</summary>
        internal void ChangeSelection(List<UltraGridRow> rows)
        {
            if (rows.Count == SelectedRowList.Count && rows.All(SelectedRowList.Contains)) { OnSelectionShown(); return; }
            var e = new BeforeSelectChangeEventArgs(typeof(UltraGridRow), new Selected(new SelectedRowsCollection(rows.ToList())));
            BeforeSelectChange?.Invoke(this, e);
            if (!e.Cancel) { SelectedRowList.Clear(); SelectedRowList.AddRange(rows); }
            OnSelectionShown();
            if (!e.Cancel) AfterSelectChange?.Invoke(this, new AfterSelectChangeEventArgs(typeof(UltraGridRow)));
        }

        public UltraGridRow ActiveRow
        {
            get { return activeRow; }
            set { if (activeRow == value) return; activeRow = value; OnActiveRowShown(); AfterRowActivate?.Invoke(this, EventArgs.Empty); }
        }

        UltraGridRow initializing; // a row's InitializeRow that sets its own cells is not raised again for it
        internal void FireInitializeRow(UltraGridRow row, bool re)
        {
            if (initializing == row) return;
            var was = initializing; initializing = row;
            try { InitializeRow?.Invoke(this, new InitializeRowEventArgs(row, re)); } finally { initializing = was; }
        }

        internal bool DeleteRows(UltraGridRow[] rows, bool prompt)
        {
            var e = new BeforeRowsDeletedEventArgs(rows, prompt);
            BeforeRowsDeleted?.Invoke(this, e);
            if (e.Cancel) return false;
            if (e.DisplayPromptMsg && MessageBox.Show("Delete " + rows.Length + " row(s)?", "Delete", MessageBoxButtons.YesNo) != DialogResult.Yes) return false;
            foreach (var r in rows)
            {
                if (r.ListObject is UltraDataRow dr) hookedSource?.Rows.Remove(dr);
                else if (r.ListObject is System.Data.DataRowView v) v.Delete();
                else (ListBindingHelper.GetList(dataSource, dataMember) as IList)?.Remove(r.ListObject);
            }
            BuildRows(); OnModelReset();
            return true;
        }

        internal void ApplyFilters()
        {
            ApplyFilterState();
            OnModelReset();
        }
        void ApplyFilterState()
        {
            var band = DisplayLayout.Bands[0];
            var filters = band.ColumnFilters.Where(f => f.FilterConditions.Count > 0).ToList();
            foreach (var r in Rows.List) r.IsFilteredOut = filters.Any(f => !f.MeetsCriteria(r));
        }
        /// <summary>Raises the filter events for a column whose filter the user sets.</summary>
        protected void OnFilterChanged(UltraGridColumn column)
        {
            AfterRowFilterChanged?.Invoke(this, new AfterRowFilterChangedEventArgs(column, DisplayLayout.Bands[0].ColumnFilters[column]));
            ApplyFilters();
        }
        protected bool OnFilterDropDownPopulate(UltraGridColumn column, ValueList list)
        {
            var e = new BeforeRowFilterDropDownPopulateEventArgs(column, list, Rows.ToArray());
            BeforeRowFilterDropDownPopulate?.Invoke(this, e);
            return e.Handled;
        }
        protected void OnRowUpdated(UltraGridRow row) { AfterRowUpdate?.Invoke(this, new RowEventArgs(row)); }

        public void BeginUpdate() { updating++; }
        public void EndUpdate() { EndUpdate(true); }
        public void EndUpdate(bool invalidate) { if (updating > 0) updating--; if (updating == 0) { OnModelReset(); if (invalidate) Invalidate(); } }
        protected bool IsUpdating { get { return updating > 0; } }

        internal void LayoutChanged() { OnModelReset(); }
        internal void ColumnChanged(UltraGridColumn c) { OnColumnShown(c); }
        internal void RowsChanged() { OnModelReset(); }
        internal void RefreshRow(UltraGridRow r) { OnRowShown(r); }
        internal void RefreshRows(bool reload)
        {
            if (InvokeRequired) { BeginInvoke((Action)(() => RefreshRows(reload))); return; }
            if (reload) BuildRows();
            OnModelReset(); Invalidate(true);
        }
        internal virtual void AutoResize(UltraGridColumn c) { }
        internal virtual int DataAreaWidth { get { return ClientSize.Width; } }
        internal virtual void ScrollIntoView(UltraGridRow r) { }
        /// <summary>The control's element tree: the data area, its row/column intersection, scrollbars, rows and cells.</summary>
        internal virtual UIElement BuildUIElement()
        {
            var root = new UltraGridUIElement { Rect = ClientRectangle, Control = this };
            var data = new DataAreaUIElement(root) { Rect = ClientRectangle };
            new RowColRegionIntersectionUIElement(data) { Rect = ClientRectangle };
            return root;
        }

        protected abstract void OnModelReset();
        protected virtual void OnColumnShown(UltraGridColumn c) { OnModelReset(); }
        protected virtual void OnRowShown(UltraGridRow r) { Invalidate(); }
        protected virtual void OnSelectionShown() { }
        protected virtual void OnActiveRowShown() { }

        public void BeginInit() { }
        public void EndInit() { }
    }

    public partial class ColumnsCollection
    {
        internal void Reset(List<UltraGridColumn> cols)
        {
            var keep = list.Where(c => !c.IsBound && !cols.Contains(c)).ToList();
            list.Clear();
            foreach (var c in cols.Concat(keep)) { c.Index = list.Count; list.Add(c); }
        }
    }

    /// <summary>The grid: rows and columns shown in a virtual-mode DataGridView.</summary>
    public partial class UltraGrid : UltraGridBase
    {
        internal readonly GridView View;
        bool syncing;
        Point dragStart = Point.Empty;

        public UltraGrid()
        {
            View = new GridView
            {
                Dock = DockStyle.Fill, VirtualMode = true, ReadOnly = false, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
                AllowUserToResizeRows = true, RowHeadersVisible = false, SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                MultiSelect = true, AutoGenerateColumns = false, BackgroundColor = SystemColors.Window, ShowCellToolTips = true
            };
            Controls.Add(View);
            // a cell's value is asked for once a paint (a data source without CacheData asks its owner at each read)
            View.CellValueNeeded += (s, e) =>
            {
                var c = CellAt(e.RowIndex, e.ColumnIndex); if (c == null) return;
                object v;
                if (!View.Values.TryGetValue(c, out v)) { v = c.Value; View.Values[c] = v = v == DBNull.Value ? null : v; }
                e.Value = v;
            };
            View.CellValuePushed += (s, e) =>
            {
                var c = CellAt(e.RowIndex, e.ColumnIndex); if (c == null) return;
                View.Values.Remove(c); c.Value = e.Value; CellChange?.Invoke(this, new CellEventArgs(c)); AfterCellUpdate?.Invoke(this, new CellEventArgs(c)); OnRowUpdated(c.Row);
            };
            View.CellBeginEdit += (s, e) =>
            {
                var c = CellAt(e.RowIndex, e.ColumnIndex);
                var a = new CancelableCellEventArgs(c); BeforeCellActivate?.Invoke(this, a);
                var click = c.Column.CellClickAction != CellClickAction.Default ? c.Column.CellClickAction : DisplayLayout.Override.CellClickAction;
                e.Cancel = a.Cancel || click == CellClickAction.RowSelect || click == CellClickAction.CellSelect || c.Column.CellActivation == Activation.NoEdit
                    || c.Column.CellActivation == Activation.Disabled || c.Activation == Activation.NoEdit || c.Activation == Activation.Disabled || DisplayLayout.Override.AllowUpdate == DefaultableBoolean.False;
            };
            View.CellClick += (s, e) => { var c = CellAt(e.RowIndex, e.ColumnIndex); if (c != null) ClickCell?.Invoke(this, new ClickCellEventArgs(c)); };
            View.CellDoubleClick += (s, e) =>
            {
                var c = CellAt(e.RowIndex, e.ColumnIndex); if (c == null) return;
                DoubleClickCell?.Invoke(this, new DoubleClickCellEventArgs(c));
                DoubleClickRow?.Invoke(this, new DoubleClickRowEventArgs(c.Row));
            };
            View.SelectionChanged += (s, e) =>
            {
                if (syncing || Disposing || IsDisposed) return;
                ChangeSelection(View.SelectedRows.Cast<DataGridViewRow>().OrderBy(r => r.Index).Select(r => RowAt(r.Index)).Where(r => r != null).ToList());
            };
            View.CurrentCellChanged += (s, e) => { if (!syncing && View.CurrentCell != null) { syncing = true; ActiveRow = RowAt(View.CurrentCell.RowIndex); syncing = false; } };
            View.ColumnHeaderMouseClick += (s, e) =>
            {
                var c = View.Columns[e.ColumnIndex].Tag as UltraGridColumn;
                if (e.Button == MouseButtons.Right) ShowFilterMenu(c, View.PointToClient(Cursor.Position)); else HeaderClicked(c);
            };
            View.ColumnWidthChanged += (s, e) =>
            {
                var c = e.Column.Tag as UltraGridColumn; if (syncing || c == null) return;
                syncing = true; c.Width = e.Column.Width; syncing = false;
                AfterColPosChanged?.Invoke(this, new AfterColPosChangedEventArgs(PosChanged.Sized, new[] { c.Header }));
            };
            View.ColumnDisplayIndexChanged += (s, e) =>
            {
                var c = e.Column.Tag as UltraGridColumn; if (syncing || c == null) return;
                syncing = true; foreach (DataGridViewColumn dc in View.Columns) ((UltraGridColumn)dc.Tag).Header.VisiblePosition = dc.DisplayIndex; syncing = false;
                AfterColPosChanged?.Invoke(this, new AfterColPosChangedEventArgs(PosChanged.Moved, new[] { c.Header }));
            };
            View.Resize += (s, e) => AfterColRegionSize?.Invoke(this, new ColScrollRegionEventArgs(DisplayLayout.ColScrollRegions[0]));
            View.CellFormatting += View_CellFormatting;
            View.CellPainting += (s, e) =>
            {
                if (e.RowIndex >= 0 && DrawFilters.SkipsFocus(DrawFilter, e.Graphics)) { e.Paint(e.ClipBounds, DataGridViewPaintParts.All & ~DataGridViewPaintParts.Focus); e.Handled = true; }
            };
            View.CellToolTipTextNeeded += (s, e) => { var c = CellAt(e.RowIndex, e.ColumnIndex); if (c != null && c.ToolTipText != null) e.ToolTipText = c.ToolTipText; };
            View.CellMouseEnter += (s, e) =>
            {
                var c = CellAt(e.RowIndex, e.ColumnIndex); if (c == null) return;
                var el = BuildUIElement().ElementFromPoint(PointToClient(Cursor.Position));
                if (!(el is CellUIElement) || el.Context != c) el = new CellUIElement(null) { Context = c, SelectableItem = c.Row, Control = this };
                MouseEnterElement?.Invoke(this, new UIElementEventArgs(el));
            };
            View.KeyPress += (s, e) => OnKeyPress(e);
            View.KeyDown += (s, e) =>
            {
                OnKeyDown(e);
                if (!e.Handled && e.KeyCode == Keys.Delete && !View.IsCurrentCellInEditMode && Selected.Rows.Count > 0) { e.Handled = true; DeleteRows(Selected.Rows.ToArray(), true); }
            };
            View.KeyUp += (s, e) => OnKeyUp(e);
            View.MouseClick += (s, e) => { if (View.HitTest(e.X, e.Y).Type != DataGridViewHitTestType.ColumnHeader) OnMouseClick(e); };
            View.MouseDoubleClick += (s, e) => OnMouseDoubleClick(e);
            View.MouseUp += (s, e) => { dragStart = Point.Empty; OnMouseUp(e); };
            View.MouseDown += (s, e) =>
            {
                var hit = View.HitTest(e.X, e.Y);
                dragStart = e.Button == MouseButtons.Left && hit.RowIndex >= 0 && View.Rows[hit.RowIndex].Selected ? e.Location : Point.Empty;
                OnMouseDown(e);
            };
            View.MouseMove += (s, e) =>
            {
                OnMouseMove(e);
                if (dragStart == Point.Empty || e.Button != MouseButtons.Left) return;
                var d = SystemInformation.DragSize;
                if (Math.Abs(e.X - dragStart.X) < d.Width && Math.Abs(e.Y - dragStart.Y) < d.Height) return;
                dragStart = Point.Empty;
                SelectionDrag?.Invoke(this, new CancelEventArgs());
            };
            View.DragOver += (s, e) => OnDragOver(e);
            View.DragDrop += (s, e) => OnDragDrop(e);
            View.DragEnter += (s, e) => OnDragEnter(e);
        }

        public event EventHandler<CancelableCellEventArgs> BeforeCellActivate;
        public event EventHandler<CellEventArgs> CellChange;
        public event EventHandler<CellEventArgs> AfterCellUpdate;
        public event EventHandler<ClickCellEventArgs> ClickCell;
        public event EventHandler<DoubleClickCellEventArgs> DoubleClickCell;
        public event EventHandler<DoubleClickRowEventArgs> DoubleClickRow;
        public event CancelEventHandler SelectionDrag;
        public event EventHandler<UIElementEventArgs> MouseEnterElement;
        public event EventHandler<ColScrollRegionEventArgs> AfterColRegionSize;
        public event EventHandler<AfterColPosChangedEventArgs> AfterColPosChanged;

        public override bool AllowDrop { get { return base.AllowDrop; } set { base.AllowDrop = value; View.AllowDrop = value; } }
        public UltraGridCell ActiveCell
        {
            get { var c = View.CurrentCell; return c == null ? null : CellAt(c.RowIndex, c.ColumnIndex); }
            set { if (value != null) { ActiveRow = value.Row; } }
        }

        UltraGridRow RowAt(int index) { var list = Rows.List; return index >= 0 && index < list.Count ? list[index] : null; }
        UltraGridCell CellAt(int row, int col)
        {
            var r = RowAt(row);
            if (r == null || col < 0 || col >= View.Columns.Count) return null;
            return r.Cells[(UltraGridColumn)View.Columns[col].Tag];
        }

        void HeaderClicked(UltraGridColumn c)
        {
            var action = DisplayLayout.Override.HeaderClickAction;
            if (c == null || action == HeaderClickAction.Default || action == HeaderClickAction.Select) return;
            var band = c.Band;
            bool multi = (action == HeaderClickAction.SortMulti || action == HeaderClickAction.ExternalSortMulti) && (ModifierKeys & Keys.Control) != 0;
            var cols = multi ? band.SortedColumns.Where(x => x != c).ToList() : new List<UltraGridColumn>();
            cols.Add(c);
            var dirs = cols.ToDictionary(x => x, x => x.SortIndicatorValue);
            dirs[c] = c.SortIndicatorValue == SortIndicator.Ascending ? SortIndicator.Descending : SortIndicator.Ascending;
            ChangeSort(band, cols, dirs);
        }

        /// <summary>The column's filter drop-down: (All) and the values that BeforeRowFilterDropDownPopulate gives, or the column's distinct texts.</summary>
        void ShowFilterMenu(UltraGridColumn c, Point at)
        {
            if (c == null || DisplayLayout.Override.AllowRowFiltering != DefaultableBoolean.True || c.AllowRowFiltering == DefaultableBoolean.False) return;
            var list = new ValueList();
            if (!OnFilterDropDownPopulate(c, list))
                foreach (var t in Rows.Select(r => r.Cells[c].Text).Distinct().OrderBy(t => t)) list.ValueListItems.Add(t, t);
            var filter = c.Band.ColumnFilters[c];
            var menu = new ContextMenuStrip();
            menu.Items.Add("(All)", null, (s, e) => { filter.FilterConditions.Clear(); OnFilterChanged(c); });
            foreach (var item in list.ValueListItems)
            {
                var value = item.DataValue;
                menu.Items.Add(item.DisplayText, null, (s, e) =>
                {
                    filter.FilterConditions.Clear();
                    filter.FilterConditions.Add(new FilterCondition(c, FilterComparisionOperator.Equals, value));
                    OnFilterChanged(c);
                });
            }
            menu.Show(View, at);
        }

        void View_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            var c = CellAt(e.RowIndex, e.ColumnIndex); if (c == null) return;
            var o = DisplayLayout.Override;
            foreach (var a in new[] { o.RowAppearance, c.Column.CellAppearance, c.Row.HasAppearance ? c.Row.Appearance : null, c.HasAppearance ? c.Appearance : null })
            {
                if (a == null) continue;
                if (a.BackColor != Color.Empty && a.BackColor.A == 255) e.CellStyle.BackColor = a.BackColor;
                if (a.ForeColor != Color.Empty) e.CellStyle.ForeColor = a.ForeColor;
            }
            if (o.SelectedAppearancesEnabled == DefaultableBoolean.False) { e.CellStyle.SelectionBackColor = e.CellStyle.BackColor; e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor; }
            if (e.Value is Image) return;
            if (!string.IsNullOrEmpty(c.Column.Format) && e.Value is IFormattable f) { e.Value = f.ToString(c.Column.Format, null); e.FormattingApplied = true; }
            else if (c.Column.ValueList is ValueList vl && vl.FindByDataValue(e.Value) is ValueListItem item) { e.Value = item.DisplayText; e.FormattingApplied = true; }
        }

        protected override void OnModelReset()
        {
            if (IsUpdating || Disposing || IsDisposed) return;
            // a reload on another thread (the owner's refresh timer) changes the view's rows on the UI thread, not under its paint
            if (InvokeRequired) { BeginInvoke((Action)OnModelReset); return; }
            View.Values.Clear();
            syncing = true;
            try
            {
                var band = DisplayLayout.Bands[0];
                var wanted = band.Columns.OrderBy(c => c.Header.VisiblePosition).ThenBy(c => c.Index).ToList();
                bool same = View.Columns.Count == wanted.Count && wanted.Select((c, i) => View.Columns[i].Tag == c).All(x => x);
                if (!same)
                {
                    View.RowCount = 0;
                    View.Columns.Clear();
                    foreach (var c in wanted) View.Columns.Add(MakeColumn(c));
                }
                foreach (DataGridViewColumn dc in View.Columns) ShowColumn(dc, (UltraGridColumn)dc.Tag);
                View.RowHeadersVisible = DisplayLayout.Override.RowSelectors == DefaultableBoolean.True;
                var back = DisplayLayout.Appearance.BackColor;
                if (back != Color.Empty && back.A == 255) View.BackgroundColor = back;
                View.MultiSelect = DisplayLayout.Override.SelectTypeRow != SelectType.Single;
                if (DisplayLayout.Appearance.FontData.SizeInPoints > 0) View.Font = DisplayLayout.Appearance.FontData.ToFont(Font);
                if (DisplayLayout.Override.DefaultRowHeight > 0) View.RowTemplate.Height = DisplayLayout.Override.DefaultRowHeight;
                if (View.Columns.Count > 0)
                {
                    if (View.RowCount != Rows.Count) { View.RowCount = 0; View.RowCount = Rows.Count; }
                    // rows are touched only where they differ from the template, so a long virtual list stays shared
                    for (int i = 0; i < Rows.Count; i++)
                    {
                        var r = Rows[i]; bool visible = !r.Hidden && !r.IsFilteredOut;
                        if (visible && !r.HasHeight && (View.Rows.GetRowState(i) & DataGridViewElementStates.Visible) != 0) continue;
                        var vr = View.Rows[i];
                        if (vr.Visible != visible) vr.Visible = visible;
                        if (r.HasHeight && vr.Height != r.Height) vr.Height = r.Height;
                    }
                }
                ShowSelection();
            }
            finally { syncing = false; }
            View.Invalidate();
        }

        DataGridViewColumn MakeColumn(UltraGridColumn c)
        {
            DataGridViewColumn dc;
            if (typeof(Image).IsAssignableFrom(c.DataType) || c.Style == ColumnStyle.Image) dc = new DataGridViewImageColumn { DefaultCellStyle = { NullValue = null } };
            else if (c.DataType == typeof(bool) || c.Style == ColumnStyle.CheckBox) dc = new DataGridViewCheckBoxColumn();
            else dc = new DataGridViewTextBoxColumn();
            dc.Tag = c; dc.Name = c.Key; dc.SortMode = DataGridViewColumnSortMode.Programmatic;
            return dc;
        }

        void ShowColumn(DataGridViewColumn dc, UltraGridColumn c)
        {
            dc.HeaderText = c.Header.Caption;
            dc.Visible = !c.Hidden;
            dc.MinimumWidth = Math.Max(2, c.MinWidth);
            int w = c.Width;
            if (c.MaxWidth > 0 && w > c.MaxWidth) w = c.MaxWidth;
            if (w >= dc.MinimumWidth && dc.Width != w) dc.Width = w;
            dc.HeaderCell.SortGlyphDirection = c.SortIndicatorValue == SortIndicator.Ascending ? SortOrder.Ascending : c.SortIndicatorValue == SortIndicator.Descending ? SortOrder.Descending : SortOrder.None;
            if (c.Style == ColumnStyle.LongText || c.CellMultiLine == DefaultableBoolean.True) dc.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            if (c.CellAppearance.TextHAlign != HAlign.Default || c.CellAppearance.ImageHAlign != HAlign.Default)
                dc.DefaultCellStyle.Alignment = (c.CellAppearance.TextHAlign == HAlign.Center || c.CellAppearance.ImageHAlign == HAlign.Center) ? DataGridViewContentAlignment.MiddleCenter : c.CellAppearance.TextHAlign == HAlign.Right ? DataGridViewContentAlignment.MiddleRight : DataGridViewContentAlignment.MiddleLeft;
        }

        protected override void OnColumnShown(UltraGridColumn c)
        {
            if (syncing || IsUpdating) return;
            var dc = View.Columns.Cast<DataGridViewColumn>().FirstOrDefault(x => x.Tag == c);
            if (dc == null) { OnModelReset(); return; }
            syncing = true; try { ShowColumn(dc, c); } finally { syncing = false; }
        }

        protected override void OnRowShown(UltraGridRow r)
        {
            int i = r.Index;
            if (i < 0 || i >= View.RowCount || IsUpdating) return;
            int h = r.Height;
            if (h > 0 && View.Rows[i].Height != h) View.Rows[i].Height = h;
            if (!View.Painting) View.InvalidateRow(i); // a row refreshed while its cells are painted is already being drawn
        }

        protected override void OnSelectionShown() { bool was = syncing; syncing = true; try { ShowSelection(); } finally { syncing = was; } }
        void ShowSelection()
        {
            if (View.RowCount != Rows.Count) return;
            for (int i = 0; i < Rows.Count; i++)
            {
                bool sel = SelectedRowList.Contains(Rows[i]);
                if (View.Rows.GetRowState(i).HasFlag(DataGridViewElementStates.Selected) != sel) View.Rows[i].Selected = sel;
            }
        }

        protected override void OnActiveRowShown()
        {
            if (syncing) return;
            var r = ActiveRow;
            if (r == null || r.Index < 0 || r.Index >= View.RowCount) return;
            var first = View.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).FirstOrDefault();
            if (first == null || !View.Rows[r.Index].Visible) return;
            syncing = true;
            try { View.CurrentCell = View[first.Index, r.Index]; ShowSelection(); } finally { syncing = false; }
        }

        internal override void ScrollIntoView(UltraGridRow r) { if (r.Index >= 0 && r.Index < View.RowCount && View.Rows[r.Index].Visible) View.FirstDisplayedScrollingRowIndex = r.Index; }
        internal override void AutoResize(UltraGridColumn c) { var dc = View.Columns.Cast<DataGridViewColumn>().FirstOrDefault(x => x.Tag == c); if (dc != null) { View.AutoResizeColumn(dc.Index); c.Width = dc.Width; } }
        internal override int DataAreaWidth { get { return View.ClientSize.Width; } }

        internal override UIElement BuildUIElement()
        {
            var root = new UltraGridUIElement { Rect = ClientRectangle, Control = this };
            var data = new DataAreaUIElement(root) { Rect = View.Bounds, Control = this };
            var region = new RowColRegionIntersectionUIElement(data) { Rect = View.Bounds, Control = this };
            if (View.HorizontalBar.Visible) new ColScrollbarUIElement(data) { Rect = View.HorizontalBar.Bounds };
            if (View.VerticalBar.Visible) new RowScrollbarUIElement(data) { Rect = View.VerticalBar.Bounds };
            if (View.Columns.Count == 0) return root;
            int first = Math.Max(0, View.FirstDisplayedScrollingRowIndex);
            for (int i = first; i < View.RowCount && i < first + View.DisplayedRowCount(true); i++)
            {
                if (!View.Rows[i].Visible) continue;
                var row = Rows[i];
                var rr = View.GetRowDisplayRectangle(i, true);
                var re = new RowUIElement(region) { Rect = rr, Context = row, SelectableItem = row, Control = this };
                foreach (DataGridViewColumn dc in View.Columns)
                {
                    if (!dc.Visible) continue;
                    var cr = View.GetCellDisplayRectangle(dc.Index, i, true);
                    if (cr.Width > 0) new CellUIElement(re) { Rect = cr, Context = row.Cells[(UltraGridColumn)dc.Tag], SelectableItem = row, Control = this };
                }
            }
            return root;
        }

        /// <summary>The DataGridView underneath, showing its scrollbars' state.</summary>
        internal class GridView : DataGridView
        {
            public ScrollBar HorizontalBar { get { return HorizontalScrollBar; } }
            public ScrollBar VerticalBar { get { return VerticalScrollBar; } }
            internal bool Painting;
            internal readonly Dictionary<UltraGridCell, object> Values = new Dictionary<UltraGridCell, object>(); // the cells' values of this paint
            protected override void OnPaint(PaintEventArgs e) { Painting = true; Values.Clear(); try { base.OnPaint(e); } finally { Painting = false; } }
        }
    }

    /// <summary>A drop-down of the bound rows: the combo box shows the DisplayMember column and selects rows.</summary>
    public partial class UltraCombo : UltraGridBase
    {
        readonly ComboBox box = new ComboBox { Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDownList };
        bool filling;
        public UltraCombo()
        {
            Controls.Add(box);
            Height = box.Height;
            box.SelectedIndexChanged += (s, e) =>
            {
                if (filling) return;
                var row = box.SelectedIndex >= 0 ? ((Item)box.SelectedItem).Row : null;
                SelectedRow = row;
            };
        }
        public event EventHandler<RowSelectedEventArgs> RowSelected;
        public event EventHandler ValueChanged;
        public string DisplayMember { get; set; }
        public string ValueMember { get; set; }
        public DropDownStyle DropDownStyle { get { return box.DropDownStyle == ComboBoxStyle.DropDownList ? DropDownStyle.DropDownList : DropDownStyle.DropDown; } set { box.DropDownStyle = value == DropDownStyle.DropDown ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList; } }
        public string NullText { get; set; }
        public int DropDownWidth { get { return box.DropDownWidth; } set { if (value > 0) box.DropDownWidth = value; } }
        UltraGridRow selectedRow;
        public UltraGridRow SelectedRow
        {
            get { return selectedRow; }
            set
            {
                if (selectedRow == value) return;
                selectedRow = value;
                filling = true; box.SelectedIndex = value == null ? -1 : box.Items.Cast<Item>().ToList().FindIndex(i => i.Row == value); filling = false;
                ActiveRow = value;
                RowSelected?.Invoke(this, new RowSelectedEventArgs(value));
                ValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        object Cell(UltraGridRow r, string member)
        {
            var band = DisplayLayout.Bands[0];
            if (!string.IsNullOrEmpty(member) && band.Columns.Exists(member)) return r.Cells[member].Value;
            return band.Columns.Count > 0 ? r.Cells[0].Value : r.ListObject;
        }
        public object Value
        {
            get { return selectedRow == null ? null : Cell(selectedRow, ValueMember); }
            set { SelectedRow = Rows.FirstOrDefault(r => Equals(Convert.ToString(Cell(r, ValueMember)), Convert.ToString(value))); }
        }
        public override string Text { get { return selectedRow == null || box.DropDownStyle == ComboBoxStyle.DropDown ? box.Text : Convert.ToString(Cell(selectedRow, DisplayMember)); } set { box.Text = value; } }
        class Item { public UltraGridRow Row; public string Text; public override string ToString() { return Text; } }
        protected override void OnModelReset()
        {
            if (IsUpdating) return;
            filling = true;
            box.BeginUpdate(); box.Items.Clear();
            foreach (var r in Rows) if (!r.Hidden && !r.IsFilteredOut) box.Items.Add(new Item { Row = r, Text = Convert.ToString(Cell(r, DisplayMember)) });
            box.EndUpdate();
            if (selectedRow != null && !Rows.Contains(selectedRow)) selectedRow = null;
            box.SelectedIndex = selectedRow == null ? -1 : box.Items.Cast<Item>().ToList().FindIndex(i => i.Row == selectedRow);
            filling = false;
        }
    }
    public partial class RowSelectedEventArgs : EventArgs { public RowSelectedEventArgs(UltraGridRow row) { Row = row; } public UltraGridRow Row { get; } }
}
