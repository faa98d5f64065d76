// Stand-in for Syncfusion XlsIO, which can't be had here: the members that 017 calls, handing on to NPOI
// (.xls through HSSF, .xlsx through XSSF). A sheet's used range is all of its rows.
using System;
using System.Data;
using System.IO;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.XSSF.UserModel;

namespace Syncfusion.XlsIO
{
    public enum ExcelVersion { Excel97to2003, Excel2007 }

    public enum ExcelExportDataTableOptions { None = 0, ColumnNames = 1 }

    public interface IApplication { IWorkbooks Workbooks { get; } }

    public interface IWorkbooks
    {
        IWorkbook Create(int sheets);
        IWorkbook Open(string path, ExcelVersion version);
    }

    public interface IWorkbook
    {
        IWorksheets Worksheets { get; }
        void SaveAs(string path);
        void Close();
    }

    public interface IWorksheets { IWorksheet this[int index] { get; } }

    public interface IRange
    {
        void AutofitRows();
        void AutofitColumns();
    }

    public interface IWorksheet
    {
        string Name { get; set; }
        IRange UsedRange { get; }
        int ImportDataTable(DataTable table, bool columnHeaders, int firstRow, int firstColumn, int maxRows, int maxColumns);
        DataTable ExportDataTable(IRange range, ExcelExportDataTableOptions options);
    }

    public class ExcelEngine : IDisposable, IApplication, IWorkbooks
    {
        public bool ThrowNotSavedOnDestroy { get; set; }
        public IApplication Excel => this;
        public IWorkbooks Workbooks => this;

        public IWorkbook Create(int sheets)
        {
            var book = new Workbook(new XSSFWorkbook());
            for (int i = 0; i < sheets; i++)
                book.Book.CreateSheet("Sheet" + (i + 1));
            return book;
        }

        public IWorkbook Open(string path, ExcelVersion version)
        {
            using (var file = File.OpenRead(path))
                return new Workbook(version == ExcelVersion.Excel2007 ? (NPOI.SS.UserModel.IWorkbook)new XSSFWorkbook(file) : new HSSFWorkbook(file));
        }

        public void Dispose()
        {
        }
    }

    internal class Workbook : IWorkbook, IWorksheets
    {
        internal readonly NPOI.SS.UserModel.IWorkbook Book;

        internal Workbook(NPOI.SS.UserModel.IWorkbook book)
        {
            Book = book;
        }

        public IWorksheets Worksheets => this;
        public IWorksheet this[int index] => new Worksheet(Book, index);

        public void SaveAs(string path)
        {
            NPOI.SS.UserModel.IWorkbook book = Book;
            if (path.EndsWith(".xls", StringComparison.OrdinalIgnoreCase) && Book is XSSFWorkbook)
            {
                book = new HSSFWorkbook();
                for (int s = 0; s < Book.NumberOfSheets; s++)
                {
                    ISheet from = Book.GetSheetAt(s), to = book.CreateSheet(Book.GetSheetName(s));
                    for (int r = 0; r <= from.LastRowNum; r++)
                    {
                        IRow row = from.GetRow(r);
                        if (row == null) continue;
                        IRow copy = to.CreateRow(r);
                        foreach (ICell cell in row)
                            copy.CreateCell(cell.ColumnIndex).SetCellValue(cell.ToString());
                    }
                }
            }
            using (var file = File.Create(path))
                book.Write(file);
        }

        public void Close()
        {
            Book.Close();
        }
    }

    internal class Worksheet : IWorksheet, IRange
    {
        private readonly NPOI.SS.UserModel.IWorkbook book;
        private readonly int index;

        internal Worksheet(NPOI.SS.UserModel.IWorkbook book, int index)
        {
            this.book = book;
            this.index = index;
        }

        private ISheet Sheet => book.GetSheetAt(index);

        public string Name
        {
            get => book.GetSheetName(index);
            set => book.SetSheetName(index, value);
        }

        public IRange UsedRange => this;

        public void AutofitRows()
        {
        }

        public void AutofitColumns()
        {
        }

        public int ImportDataTable(DataTable table, bool columnHeaders, int firstRow, int firstColumn, int maxRows, int maxColumns)
        {
            int r = firstRow - 1;
            if (columnHeaders)
            {
                IRow header = Sheet.CreateRow(r++);
                for (int c = 0; c < table.Columns.Count; c++)
                    header.CreateCell(firstColumn - 1 + c).SetCellValue(table.Columns[c].ColumnName);
            }
            foreach (DataRow data in table.Rows)
            {
                IRow row = Sheet.CreateRow(r++);
                for (int c = 0; c < table.Columns.Count; c++)
                    row.CreateCell(firstColumn - 1 + c).SetCellValue(Convert.ToString(data[c]));
            }
            return table.Rows.Count;
        }

        public DataTable ExportDataTable(IRange range, ExcelExportDataTableOptions options)
        {
            var table = new DataTable(Name);
            var formatter = new DataFormatter();
            bool names = (options & ExcelExportDataTableOptions.ColumnNames) != 0;
            for (int r = Sheet.FirstRowNum; r <= Sheet.LastRowNum; r++)
            {
                IRow row = Sheet.GetRow(r);
                if (row == null) continue;
                for (int c = table.Columns.Count; c < row.LastCellNum; c++)
                    table.Columns.Add(names && r == Sheet.FirstRowNum ? formatter.FormatCellValue(row.GetCell(c)) : "Column" + (c + 1));
                if (names && r == Sheet.FirstRowNum) continue;
                DataRow data = table.NewRow();
                for (int c = 0; c < row.LastCellNum; c++)
                    data[c] = formatter.FormatCellValue(row.GetCell(c));
                table.Rows.Add(data);
            }
            return table;
        }
    }
}
