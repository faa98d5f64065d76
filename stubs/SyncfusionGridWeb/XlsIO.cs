// Stand-in for the Syncfusion XlsIO spreadsheet writer that the grid web control's Excel export (052) uses:
// a workbook of cells, styles, merged ranges and row heights, written as an .xls file through NPOI.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Web;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace Syncfusion.XlsIO
{
    /// <summary>Palette indices of a workbook; the export sets its own colours at other indices.</summary>
    public enum ExcelKnownColors { Black = 0 }

    public enum ExcelUnderline { None, Single }

    public enum ExcelSaveType { SaveAsXLS }

    /// <summary>PromptDialog offers the file for download; Open shows it in the browser.</summary>
    public enum ExcelDownloadType { Open, PromptDialog }

    public sealed class ExcelEngine : IDisposable
    {
        public IApplication Excel { get; } = new IApplication();
        public bool ThrowNotSavedOnDestroy { get; set; }
        public void Dispose() { }
    }

    public sealed class IApplication
    {
        public IWorkbooks Workbooks { get; } = new IWorkbooks();
    }

    public sealed class IWorkbooks
    {
        public IWorkbook Create(int sheets) { return new IWorkbook(sheets); }
    }

    public sealed class IFont
    {
        public string FontName { get; set; } = "Arial";
        public double Size { get; set; } = 10;
        public bool Bold { get; set; }
        public bool Italic { get; set; }
        public bool Strikethrough { get; set; }
        public ExcelUnderline Underline { get; set; }
        internal Color? rgb;
        internal ExcelKnownColors? index;
        public Color RGBColor { get { return rgb ?? System.Drawing.Color.Black; } set { rgb = value; index = null; } }
        public ExcelKnownColors Color { get { return index ?? ExcelKnownColors.Black; } set { index = value; rgb = null; } }
    }

    public sealed class IStyle
    {
        public IFont Font { get; } = new IFont();
        internal Color? fill;
        internal ExcelKnownColors? fillIndex;
        public Color Color { get { return fill ?? System.Drawing.Color.White; } set { fill = value; fillIndex = null; } }
        public ExcelKnownColors ColorIndex { get { return fillIndex ?? ExcelKnownColors.Black; } set { fillIndex = value; fill = null; } }
        public Color PatternColor { get; set; }
    }

    /// <summary>A cell, or a block of cells (only to merge it). Rows and columns count from 1.</summary>
    public sealed class IRange
    {
        readonly IWorksheet sheet;
        internal readonly int row, column, lastRow, lastColumn;
        internal object value;
        IStyle style;

        internal IRange(IWorksheet sheet, int row, int column, int lastRow, int lastColumn)
        {
            this.sheet = sheet;
            this.row = row;
            this.column = column;
            this.lastRow = lastRow;
            this.lastColumn = lastColumn;
        }

        public object Value2 { get { return value; } set { this.value = value; } }
        public string Text { get { return Convert.ToString(value); } set { this.value = value; } }
        public IStyle CellStyle { get { return style ?? (style = new IStyle()); } }
        internal bool HasStyle { get { return style != null; } }

        public void Merge()
        {
            if (lastRow > row || lastColumn > column)
                sheet.merges.Add(this);
        }
    }

    public sealed class IWorksheet
    {
        internal readonly Dictionary<long, IRange> cells = new Dictionary<long, IRange>();
        internal readonly List<IRange> merges = new List<IRange>();
        internal readonly Dictionary<int, int> rowHeights = new Dictionary<int, int>();

        public IRange this[int row, int column]
        {
            get
            {
                long key = ((long)row << 20) | (uint)column;
                IRange cell;
                if (!cells.TryGetValue(key, out cell))
                    cells[key] = cell = new IRange(this, row, column, row, column);
                return cell;
            }
        }

        public IRange this[int row, int column, int lastRow, int lastColumn]
        {
            get { return new IRange(this, row, column, lastRow, lastColumn); }
        }

        public IWorksheet Range { get { return this; } }

        public void SetRowHeightInPixels(int row, int pixels) { rowHeights[row] = pixels; }
    }

    public sealed class IWorkbook
    {
        readonly IWorksheet[] worksheets;
        readonly Dictionary<ExcelKnownColors, Color> palette = new Dictionary<ExcelKnownColors, Color>();

        internal IWorkbook(int sheets)
        {
            worksheets = new IWorksheet[sheets];
            for (int i = 0; i < sheets; i++)
                worksheets[i] = new IWorksheet();
        }

        public IWorksheet[] Worksheets { get { return worksheets; } }

        public void SetPaletteColor(int index, Color color) { palette[(ExcelKnownColors)index] = color; }

        public void Close() { }

        /// <summary>Sends the workbook to the browser as an .xls file named fileName.</summary>
        public void SaveAs(string fileName, ExcelSaveType saveType, HttpResponse response, ExcelDownloadType downloadType)
        {
            byte[] bytes = ToArray();
            response.Clear();
            response.ContentType = "application/vnd.ms-excel";
            response.AddHeader("Content-Disposition", (downloadType == ExcelDownloadType.PromptDialog ? "attachment" : "inline") + "; filename=\"" + fileName + "\"");
            response.OutputStream.Write(bytes, 0, bytes.Length);
            response.End();
        }

        /// <summary>The workbook as the bytes of an .xls file.</summary>
        public byte[] ToArray()
        {
            HSSFWorkbook book = new HSSFWorkbook();
            HSSFPalette hssfPalette = book.GetCustomPalette();
            Dictionary<int, short> colorIndices = new Dictionary<int, short>();
            short nextCustom = 0x20;
            Func<Color, short> colorIndex = c =>
            {
                short index;
                if (colorIndices.TryGetValue(c.ToArgb(), out index))
                    return index;
                if (nextCustom <= 0x3F)
                    hssfPalette.SetColorAtIndex(index = nextCustom++, c.R, c.G, c.B);
                else
                    index = hssfPalette.FindSimilarColor(c.R, c.G, c.B).Indexed;
                colorIndices[c.ToArgb()] = index;
                return index;
            };
            Func<ExcelKnownColors, Color> paletteColor = i => palette.ContainsKey(i) ? palette[i] : Color.Black;
            Dictionary<string, ICellStyle> styles = new Dictionary<string, ICellStyle>();

            for (int s = 0; s < worksheets.Length; s++)
            {
                IWorksheet ws = worksheets[s];
                ISheet sheet = book.CreateSheet("Sheet" + (s + 1));
                foreach (IRange cell in ws.cells.Values)
                {
                    IRow row = sheet.GetRow(cell.row - 1) ?? sheet.CreateRow(cell.row - 1);
                    ICell c = row.CreateCell(cell.column - 1);
                    object v = cell.value;
                    if (v is double || v is int || v is decimal || v is float || v is long || v is short)
                        c.SetCellValue(Convert.ToDouble(v));
                    else if (v is DateTime)
                        c.SetCellValue((DateTime)v);
                    else if (v is bool)
                        c.SetCellValue((bool)v);
                    else if (v != null)
                        c.SetCellValue(Convert.ToString(v));
                    if (!cell.HasStyle)
                        continue;
                    IStyle st = cell.CellStyle;
                    Color? fill = st.fill ?? (st.fillIndex.HasValue ? paletteColor(st.fillIndex.Value) : (Color?)null);
                    Color fontColor = st.Font.rgb ?? paletteColor(st.Font.Color);
                    string key = string.Join("|", fill?.ToArgb(), fontColor.ToArgb(), st.Font.FontName, st.Font.Size, st.Font.Bold, st.Font.Italic, st.Font.Strikethrough, st.Font.Underline);
                    ICellStyle cs;
                    if (!styles.TryGetValue(key, out cs))
                    {
                        cs = book.CreateCellStyle();
                        NPOI.SS.UserModel.IFont font = book.CreateFont();
                        font.FontName = st.Font.FontName;
                        font.FontHeightInPoints = st.Font.Size;
                        font.IsBold = st.Font.Bold;
                        font.IsItalic = st.Font.Italic;
                        font.IsStrikeout = st.Font.Strikethrough;
                        font.Underline = st.Font.Underline == ExcelUnderline.Single ? FontUnderlineType.Single : FontUnderlineType.None;
                        font.Color = colorIndex(fontColor);
                        cs.SetFont(font);
                        if (fill.HasValue)
                        {
                            cs.FillForegroundColor = colorIndex(fill.Value);
                            cs.FillPattern = FillPattern.SolidForeground;
                        }
                        styles[key] = cs;
                    }
                    c.CellStyle = cs;
                }
                foreach (IRange m in ws.merges)
                    sheet.AddMergedRegion(new CellRangeAddress(m.row - 1, m.lastRow - 1, m.column - 1, m.lastColumn - 1));
                foreach (KeyValuePair<int, int> h in ws.rowHeights)
                    (sheet.GetRow(h.Key - 1) ?? sheet.CreateRow(h.Key - 1)).HeightInPoints = h.Value * 0.75f;
            }
            using (MemoryStream ms = new MemoryStream())
            {
                book.Write(ms);
                return ms.ToArray();
            }
        }
    }
}
