// Stand-in for Syncfusion Essential Grid (a commercial WinForms grid that can't be had here): a cell grid
// whose row 0 and column 0 are headers, addressed grid(row, col), with styles, inserted/removed/moved
// rows, selections and cell events, drawn with GDI+; and a data-bound grid over DataGridView.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Syncfusion.Drawing;

namespace Syncfusion.Windows.Forms.Grid
{
    public enum GridBorderStyle { None, Solid, Dotted, Dashed }
    public enum GridHorizontalAlignment { Left, Center, Right, Near = Left }
    public enum GridVerticalAlignment { Top, Middle, Bottom }
    public enum GridScrollbarMode { Automatic, Enabled, Disabled, Shared, None }
    public enum GridCellAppearance { Flat, SemiEnhanced, Enhanced }
    public enum GridSelectionReason { Code, Mouse, Keyboard, LocationChanged, SelectRange, ClearSelection }
    public enum GridShowCurrentCellBorder { AlwaysVisible, HideAlways, GrayFocused, WhenGridActive }
    public enum GridSortBehavior { None, Sort }
    public enum GridRangeInfoType { Empty, Cells, Rows, Cols, Table }

    [Flags]
    public enum GridControllerOptions { None = 0, ClickCells = 1, DragSelectRowOrColumn = 2, OleDataSource = 4, OleDropTarget = 8, ResizeCells = 16, SelectCells = 32, All = 63 }

    [Flags]
    public enum GridSelectionFlags { None = 0, Cell = 1, Row = 2, Column = 4, Table = 8, Any = 15 }

    public enum GridSerializeCellsBehavior
    {
        SerializeDefaultItems, SerializeAll, SerializeAllCells, SerializeAsString, SerializeDisplayText,
        SerializeUniqueReferenceAware, SerializeValues, Selected
    }

    public static class GridCellTypeName
    {
        public const string Static = "Static";
        public const string TextBox = "TextBox";
        public const string Image = "Image";
        public const string PushButton = "PushButton";
    }

    public partial class GridBorder
    {
        public GridBorder(GridBorderStyle style) { Style = style; }
        public GridBorderStyle Style { get; }
    }

    public partial class GridBordersInfo
    {
        public GridBorder Top { get; set; }
        public GridBorder Bottom { get; set; }
        public GridBorder Left { get; set; }
        public GridBorder Right { get; set; }
    }

    public partial class GridFontInfo
    {
        public float Size { get; set; } = 8.25f;
        public string Facename { get; set; } = "Microsoft Sans Serif";
        public bool Bold { get; set; }

        internal Font ToFont(Font fallback)
        {
            try { return new Font(Facename ?? fallback.FontFamily.Name, Size > 0 ? Size : fallback.Size, Bold ? FontStyle.Bold : FontStyle.Regular); }
            catch (ArgumentException) { return fallback; }
        }
    }

    /// <summary>The value and look of one cell.</summary>
    public partial class GridStyleInfo
    {
        public object CellValue { get; set; }
        public string Text { get { return CellValue == null ? "" : Convert.ToString(CellValue); } set { CellValue = value; } }
        public object Tag { get; set; }
        public bool Enabled { get; set; } = true;
        public bool Clickable { get; set; } = true;
        public Color TextColor { get; set; } = Color.Empty;
        public Color BackColor { get; set; } = Color.Empty;
        public string CellType { get; set; }
        public string Description { get; set; }
        public string BaseStyle { get; set; }
        public GridCellAppearance CellAppearance { get; set; }
        public GridFontInfo Font { get; set; } = new GridFontInfo();
        public GridHorizontalAlignment HorizontalAlignment { get; set; }
        public GridVerticalAlignment VerticalAlignment { get; set; }
        public BrushInfo Interior { get; set; }
        public GridBordersInfo Borders { get; } = new GridBordersInfo();
    }

    public partial class GridBaseStyle
    {
        public string Name { get; set; }
        public GridStyleInfo StyleInfo { get; } = new GridStyleInfo();
    }

    public partial class GridColWidth
    {
        public GridColWidth(int index, int width) { Index = index; Width = width; }
        public int Index { get; }
        public int Width { get; }
    }

    public partial class GridRowHeight
    {
        public GridRowHeight(int index, int height) { Index = index; Height = height; }
        public int Index { get; }
        public int Height { get; }
    }

    /// <summary>A block of cells, whole rows or whole columns.</summary>
    public partial class GridRangeInfo
    {
        GridRangeInfo(GridRangeInfoType type, int top, int left, int bottom, int right)
        {
            RangeType = type; Top = top; Left = left; Bottom = bottom; Right = right;
        }

        public GridRangeInfoType RangeType { get; }
        public int Top { get; }
        public int Left { get; }
        public int Bottom { get; }
        public int Right { get; }
        public bool IsEmpty { get { return RangeType == GridRangeInfoType.Empty; } }

        public static GridRangeInfo Empty { get; } = new GridRangeInfo(GridRangeInfoType.Empty, -1, -1, -1, -1);
        public static GridRangeInfo Row(int row) { return new GridRangeInfo(GridRangeInfoType.Rows, row, 0, row, int.MaxValue); }
        public static GridRangeInfo Col(int col) { return new GridRangeInfo(GridRangeInfoType.Cols, 0, col, int.MaxValue, col); }
        public static GridRangeInfo Cell(int row, int col) { return new GridRangeInfo(GridRangeInfoType.Cells, row, col, row, col); }

        /// <summary>A cell; -1 for the column makes it the whole row, -1 for the row the whole column.</summary>
        public static GridRangeInfo Auto(int row, int col)
        {
            if (col < 0) return Row(row);
            if (row < 0) return Col(col);
            return Cell(row, col);
        }

        public bool Contains(int row, int col) { return !IsEmpty && row >= Top && row <= Bottom && col >= Left && col <= Right; }
        public bool IntersectsWith(GridRangeInfo other) { return !IsEmpty && !other.IsEmpty && Top <= other.Bottom && other.Top <= Bottom && Left <= other.Right && other.Left <= Right; }

        /// <summary>"R3" for a row, "R2:R5" for a block of rows, "C2" for a column, "R1C2" for a cell.</summary>
        public string Info
        {
            get
            {
                if (RangeType == GridRangeInfoType.Rows) return Top == Bottom ? "R" + Top : "R" + Top + ":R" + Bottom;
                if (RangeType == GridRangeInfoType.Cols) return Left == Right ? "C" + Left : "C" + Left + ":C" + Right;
                return "R" + Top + "C" + Left;
            }
        }

        public override string ToString() { return Info; }
    }

    public partial class GridRangeInfoList : List<GridRangeInfo> { }

    public partial class GridRangeStyle
    {
        public GridRangeInfo Range { get; set; }
        public GridStyleInfo StyleInfo { get; } = new GridStyleInfo();
    }

    public partial class GridCellClickEventArgs : EventArgs
    {
        public GridCellClickEventArgs(int row, int col, MouseEventArgs mouse) { RowIndex = row; ColIndex = col; MouseEventArgs = mouse; }
        public int RowIndex { get; }
        public int ColIndex { get; }
        public MouseEventArgs MouseEventArgs { get; }
        public bool Cancel { get; set; }
    }

    /// <summary>The push button drawn in a cell; its text is the cell's description.</summary>
    public partial class GridCellButton
    {
        internal GridCellButton(string text) { Text = text; }
        public string Text { get; }
    }

    public partial class GridCellButtonClickedEventArgs : EventArgs
    {
        public GridCellButtonClickedEventArgs(int row, int col, GridCellButton button) { RowIndex = row; ColIndex = col; Button = button; }
        public int RowIndex { get; }
        public int ColIndex { get; }
        public GridCellButton Button { get; }
    }

    public partial class GridSelectionChangedEventArgs : EventArgs
    {
        public GridSelectionChangedEventArgs(GridRangeInfo range, GridSelectionReason reason) { Range = range; Reason = reason; }
        public GridRangeInfo Range { get; }
        public GridSelectionReason Reason { get; }
    }

    public partial class GridRowColSizeEventArgs : EventArgs
    {
        public GridRowColSizeEventArgs(int index, int size) { Index = index; Size = size; }
        public int Index { get; }
        public int Size { get; set; }
        public bool Handled { get; set; }
    }

    public partial class GridResizingColumnsEventArgs : System.ComponentModel.CancelEventArgs
    {
        public GridResizingColumnsEventArgs(GridRangeInfo columns) { Columns = columns; }
        public GridRangeInfo Columns { get; }
    }

    /// <summary>The grid's rows: insert, remove and move keep each row's cells together.</summary>
    public partial class GridRowCollection
    {
        readonly GridControl grid;
        internal GridRowCollection(GridControl grid) { this.grid = grid; }

        public int HeaderCount { get; set; }

        public void InsertRange(int index, int count) { grid.ShiftRows(index, count); }
        /// <summary>Removes the rows from <paramref name="from"/> to <paramref name="to"/>, both included.</summary>
        public void RemoveRange(int from, int to)
        {
            to = Math.Min(to, grid.RowCount);
            if (from < 1 || to < from) return;
            grid.RemoveRows(from, to - from + 1);
        }
        public void MoveRange(int from, int count, int dest) { grid.MoveRows(from, count, dest); }
    }

    public partial class GridColCollection
    {
        public int HeaderCount { get; set; }
        public HiddenList Hidden { get; } = new HiddenList();

        public partial class HiddenList
        {
            readonly HashSet<int> hidden = new HashSet<int>();
            public bool this[int col]
            {
                get { return hidden.Contains(col); }
                set { if (value) hidden.Add(col); else hidden.Remove(col); }
            }
        }
    }

    public partial class GridModel
    {
        public GridColCollection Cols { get; } = new GridColCollection();
    }

    public partial class GridSortColumnHeaderCellModel
    {
        public GridSortColumnHeaderCellModel(GridModel model) { Model = model; }
        public GridModel Model { get; }
    }

    public partial class GridProperties { public Color BackgroundColor { get; set; } = SystemColors.AppWorkspace; }

    /// <summary>The sizes of the rows or columns; an index without its own size has the default.</summary>
    public partial class GridSizeCollection
    {
        readonly Dictionary<int, int> sizes = new Dictionary<int, int>();
        readonly Func<int> defaultSize;
        internal GridSizeCollection(Func<int> defaultSize) { this.defaultSize = defaultSize; }
        public int this[int index]
        {
            get { int v; return sizes.TryGetValue(index, out v) ? v : defaultSize(); }
            set { sizes[index] = value; }
        }
        internal void Shift(int index, int count)
        {
            var moved = sizes.Where(kv => kv.Key >= index).ToList();
            foreach (var kv in moved) sizes.Remove(kv.Key);
            foreach (var kv in moved) if (kv.Key + count >= index) sizes[kv.Key + count] = kv.Value;
        }
    }

    public partial class GridSelections
    {
        readonly GridControl grid;
        internal readonly GridRangeInfoList Ranges = new GridRangeInfoList();
        internal GridSelections(GridControl grid) { this.grid = grid; }

        public void Add(GridRangeInfo range) { Ranges.Add(range); grid.OnSelectionChanged(range, GridSelectionReason.Code); }
        public void Clear() { Clear(true); }
        public void Clear(bool notify)
        {
            Ranges.Clear();
            if (notify) grid.OnSelectionChanged(GridRangeInfo.Empty, GridSelectionReason.ClearSelection);
        }
        public void GetSelectedRanges(ref GridRangeInfoList ranges, bool includeCurrentCell)
        {
            ranges = new GridRangeInfoList();
            ranges.AddRange(Ranges);
        }
        public GridRangeInfoList GetSelectedRows(bool includeCurrentCell, bool considerCurrentCell)
        {
            var rows = new GridRangeInfoList();
            rows.AddRange(Ranges.Where(r => r.RangeType == GridRangeInfoType.Rows));
            return rows;
        }
    }

    /// <summary>A cell grid: cells hold values and styles, row 0 holds the column headers.</summary>
    public partial class GridControl : Control, System.ComponentModel.ISupportInitialize
    {
        Dictionary<long, GridStyleInfo> cells = new Dictionary<long, GridStyleInfo>();
        readonly Dictionary<int, GridStyleInfo> rowStyles = new Dictionary<int, GridStyleInfo>();
        readonly VScrollBar scroll = new VScrollBar { Dock = DockStyle.Right };
        int updating;

        public GridControl()
        {
            Rows = new GridRowCollection(this);
            Selections = new GridSelections(this);
            ColWidths = new GridSizeCollection(() => DefaultColWidth);
            RowHeights = new GridSizeCollection(() => DefaultRowHeight);
            DoubleBuffered = true;
            BackColor = SystemColors.Window;
            scroll.ValueChanged += (s, e) => Invalidate();
            Controls.Add(scroll);
        }

        public event EventHandler<GridCellClickEventArgs> CellClick;
        public event EventHandler<GridCellClickEventArgs> CellDoubleClick;
        public event EventHandler<GridCellButtonClickedEventArgs> CellButtonClicked;
        public event EventHandler<GridSelectionChangedEventArgs> SelectionChanged;
        public event EventHandler<GridRowColSizeEventArgs> QueryColWidth;
        public event EventHandler<GridResizingColumnsEventArgs> ResizingColumns;

        public GridModel Model { get; } = new GridModel();
        public GridRowCollection Rows { get; }
        public GridColCollection Cols { get { return Model.Cols; } }
        public GridSelections Selections { get; }
        public GridProperties Properties { get; } = new GridProperties();
        public GridStyleInfo TableStyle { get; } = new GridStyleInfo();
        public GridSizeCollection ColWidths { get; }
        public GridSizeCollection RowHeights { get; }
        public List<GridBaseStyle> BaseStylesMap { get; } = new List<GridBaseStyle>();
        public List<GridRangeStyle> RangeStyles { get; } = new List<GridRangeStyle>();
        public Dictionary<string, object> CellModels { get; } = new Dictionary<string, object>();

        public int RowCount { get; set; }
        public int ColCount { get; set; }
        public int DefaultColWidth { get; set; } = 64;
        public int DefaultRowHeight { get; set; } = 19;
        public GridVisualStyles GridVisualStyles { get; set; }
        public GridControllerOptions ControllerOptions { get; set; } = GridControllerOptions.All;
        public GridSerializeCellsBehavior SerializeCellsBehavior { get; set; }
        public GridScrollbarMode HScrollBehavior { get; set; }
        public SelectionMode ListBoxSelectionMode { get; set; } = SelectionMode.None;
        public BorderStyle BorderStyle { get; set; }
        public bool NumberedRowHeaders { get; set; } = true;
        public bool SmartSizeBox { get; set; }
        public bool UseRightToLeftCompatibleTextBox { get; set; }
        public bool HorizontalThumbTrack { get; set; }
        public bool VScroll { get; set; } = true;

        public List<GridColWidth> ColWidthEntries { get; } = new List<GridColWidth>();
        public List<GridRowHeight> RowHeightEntries { get; } = new List<GridRowHeight>();

        static long Key(int row, int col) { return ((long)row << 32) | (uint)col; }

        /// <summary>The style of a cell, made on first use.</summary>
        public GridStyleInfo this[int row, int col]
        {
            get
            {
                GridStyleInfo style;
                if (!cells.TryGetValue(Key(row, col), out style))
                    cells[Key(row, col)] = style = new GridStyleInfo();
                return style;
            }
        }


        /// <summary>The style every cell of a row takes its back colour from.</summary>
        public GridStyleInfo RowStyles(int row)
        {
            GridStyleInfo style;
            if (!rowStyles.TryGetValue(row, out style)) rowStyles[row] = style = new GridStyleInfo();
            return style;
        }

        public void BeginUpdate() { updating++; }
        public void EndUpdate() { if (updating > 0) updating--; if (updating == 0) Refresh(); }
        public void BeginInit() { }
        public void EndInit()
        {
            foreach (var w in ColWidthEntries) ColWidths[w.Index] = w.Width;
            foreach (var h in RowHeightEntries) RowHeights[h.Index] = h.Height;
        }

        internal void ShiftRows(int index, int count)
        {
            cells = cells.ToDictionary(kv => { int r = (int)(kv.Key >> 32); return r >= index ? Key(r + count, (int)kv.Key) : kv.Key; }, kv => kv.Value);
            RowHeights.Shift(index, count);
            RowCount += count;
            Invalidate();
        }

        internal void RemoveRows(int index, int count)
        {
            cells = cells.Where(kv => { int r = (int)(kv.Key >> 32); return r < index || r >= index + count; })
                         .ToDictionary(kv => { int r = (int)(kv.Key >> 32); return r >= index + count ? Key(r - count, (int)kv.Key) : kv.Key; }, kv => kv.Value);
            RowHeights.Shift(index + count, -count);
            RowCount = Math.Max(0, RowCount - count);
            Selections.Ranges.RemoveAll(r => r.Top >= index && r.Top < index + count);
            Invalidate();
        }

        /// <summary>Moves <paramref name="count"/> rows from <paramref name="from"/> so that they start at <paramref name="dest"/>.</summary>
        internal void MoveRows(int from, int count, int dest)
        {
            var order = Enumerable.Range(0, RowCount + 1).ToList();
            var moving = order.GetRange(from, count);
            order.RemoveRange(from, count);
            order.InsertRange(Math.Min(dest, order.Count), moving);
            var newRow = new Dictionary<int, int>();
            for (int i = 0; i < order.Count; i++) newRow[order[i]] = i;
            cells = cells.ToDictionary(kv => { int r = (int)(kv.Key >> 32); return newRow.ContainsKey(r) ? Key(newRow[r], (int)kv.Key) : kv.Key; }, kv => kv.Value);
            Invalidate();
        }

        internal void OnSelectionChanged(GridRangeInfo range, GridSelectionReason reason)
        {
            SelectionChanged?.Invoke(this, new GridSelectionChangedEventArgs(range, reason));
            Invalidate();
        }

        int ColWidth(int col)
        {
            if (Cols.Hidden[col]) return 0;
            var e = new GridRowColSizeEventArgs(col, ColWidths[col]);
            QueryColWidth?.Invoke(this, e);
            return e.Size;
        }

        /// <summary>The cell at a point of the control, or (-1, -1).</summary>
        public void PointToRowCol(Point p, out int row, out int col)
        {
            row = col = -1;
            int x = 0;
            for (int c = 0; c <= ColCount; c++)
            {
                int w = ColWidth(c);
                if (p.X >= x && p.X < x + w) { col = c; break; }
                x += w;
            }
            int y = 0;
            for (int r = 0; r <= RowCount; r++)
            {
                if (r > 0 && r < scroll.Value + 1) continue;
                int h = RowHeights[r];
                if (p.Y >= y && p.Y < y + h) { row = r; break; }
                y += h;
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            int row, col;
            PointToRowCol(e.Location, out row, out col);
            if (row < 0 || col < 0) return;
            // the clicked row is selected before the click is raised: 042 and 015's Rules read the selection in CellClick
            if (row > 0 && ListBoxSelectionMode != SelectionMode.None)
            {
                if (ListBoxSelectionMode == SelectionMode.One || (ModifierKeys & Keys.Control) == 0) Selections.Ranges.Clear();
                Selections.Ranges.Add(GridRangeInfo.Row(row));
                OnSelectionChanged(GridRangeInfo.Row(row), GridSelectionReason.Mouse);
            }
            var args = new GridCellClickEventArgs(row, col, e);
            CellClick?.Invoke(this, args);
            if (args.Cancel) return;
            var style = this[row, col];
            if (style.CellType == GridCellTypeName.PushButton && style.Enabled)
                CellButtonClicked?.Invoke(this, new GridCellButtonClickedEventArgs(row, col, new GridCellButton(style.Description)));
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            int row, col;
            PointToRowCol(e.Location, out row, out col);
            if (row >= 0 && col >= 0) CellDoubleClick?.Invoke(this, new GridCellClickEventArgs(row, col, e));
        }

        public override void Refresh()
        {
            scroll.Maximum = Math.Max(0, RowCount - 1);
            base.Refresh();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (updating > 0) return;
            var g = e.Graphics;
            int y = 0;
            for (int r = 0; r <= RowCount && y < Height; r++)
            {
                if (r > 0 && r < scroll.Value + 1) continue;
                int h = RowHeights[r], x = 0;
                for (int c = 0; c <= ColCount; c++)
                {
                    int w = ColWidth(c);
                    if (w <= 0) continue;
                    var rect = new Rectangle(x, y, w, h);
                    var style = this[r, c];
                    bool header = r < 1 || c < 1;
                    bool selected = Selections.Ranges.Any(s => s.Contains(r, c));
                    Color back = selected ? SystemColors.Highlight : header ? SystemColors.Control
                        : !style.BackColor.IsEmpty ? style.BackColor : rowStyles.ContainsKey(r) && !rowStyles[r].BackColor.IsEmpty ? rowStyles[r].BackColor : BackColor;
                    using (var b = new SolidBrush(back)) g.FillRectangle(b, rect);
                    g.DrawRectangle(SystemPens.ControlDark, rect);
                    string text = header && c == 0 && r > 0 && NumberedRowHeaders ? r.ToString() : style.Description ?? style.Text;
                    var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis |
                        (style.HorizontalAlignment == GridHorizontalAlignment.Center ? TextFormatFlags.HorizontalCenter : style.HorizontalAlignment == GridHorizontalAlignment.Right ? TextFormatFlags.Right : TextFormatFlags.Left);
                    Color fore = selected ? SystemColors.HighlightText : !style.TextColor.IsEmpty ? style.TextColor : ForeColor;
                    TextRenderer.DrawText(g, text, style.Font.ToFont(Font), rect, style.Enabled ? fore : SystemColors.GrayText, flags);
                    x += w;
                }
                y += h;
            }
        }
    }

    /// <summary>A grid bound to a table of a data source (a DataGridView underneath).</summary>
    public partial class GridDataBoundGrid : DataGridView, System.ComponentModel.ISupportInitialize
    {
        public GridDataBoundGrid() { Binder = new GridBinder(this); }

        public GridBinder Binder { get; }
        public bool AllowDragSelectedCols { get; set; }
        public bool EnableAddNew { get { return AllowUserToAddRows; } set { AllowUserToAddRows = value; } }
        public bool EnableEdit { get { return !ReadOnly; } set { ReadOnly = !value; } }
        public bool EnableRemove { get { return AllowUserToDeleteRows; } set { AllowUserToDeleteRows = value; } }
        public GridVisualStyles GridVisualStyles { get; set; }
        public bool OptimizeInsertRemoveCells { get; set; }
        public int ResizeRowsBehavior { get; set; }
        public GridShowCurrentCellBorder ShowCurrentCellBorderBehavior { get; set; }
        public bool SmartSizeBox { get; set; }
        public GridSortBehavior SortBehavior { get; set; }
        public bool UseListChangedEvent { get; set; }
        public bool UseRightToLeftCompatibleTextBox { get; set; }

        public void ResetGridBounds() { }
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        public partial class GridBinder
        {
            readonly GridDataBoundGrid grid;
            internal GridBinder(GridDataBoundGrid grid) { this.grid = grid; }
            public void SuspendBinding() { grid.SuspendLayout(); }
            public void ResumeBinding() { grid.ResumeLayout(); }
        }
    }

    /// <summary>A row under the column headers that filters the bound rows by the values typed in it.</summary>
    public partial class GridFilterBar
    {
        public void WireGrid(GridDataBoundGrid grid)
        {
            var table = grid.DataSource as DataTable ?? (grid.DataSource as DataSet)?.Tables[grid.DataMember];
            if (table == null) return;
            var bar = new FlowLayoutPanel { Dock = DockStyle.Top, Height = 24 };
            foreach (DataColumn column in table.Columns)
            {
                var box = new TextBox { Width = 90, Tag = column.ColumnName };
                box.TextChanged += (s, e) =>
                {
                    var terms = bar.Controls.OfType<TextBox>().Where(t => t.Text.Length > 0)
                        .Select(t => string.Format("Convert([{0}], 'System.String') LIKE '%{1}%'", t.Tag, t.Text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")));
                    table.DefaultView.RowFilter = string.Join(" AND ", terms);
                };
                bar.Controls.Add(box);
            }
            grid.Parent?.Controls.Add(bar);
            bar.BringToFront();
        }
    }
}

namespace Syncfusion.Windows.Forms.Grid.Grouping { }
