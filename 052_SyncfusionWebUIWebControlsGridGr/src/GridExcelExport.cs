using System;
using System.Collections;
using System.Collections.Generic;
using System.Web;

using Syncfusion.XlsIO;

#if WINDOWSFORMS
using Syncfusion.Drawing;
#else
using System.Drawing;
#endif

using System.Web.UI.WebControls;


namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Exports GridGroupingControl data in Excel format
    /// </summary>
    public class GridExcelExport : GridExcelExportBase
    {
        #region Local Fields

        string _fileName;

        GridGroupingControl _gridContainer;
        bool _isNested;
        bool _isMultiRow;
        internal IWorkbook _workbook;
        IWorksheet _sheet;
        int rmaxleft, j, maxleft;
        ArrayList rleft = new ArrayList();
        ArrayList left = new ArrayList();
        #endregion
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="GridExcelExport"/> class.
        /// </summary>
        /// <param name="GridContainer">The container.</param>
        /// <param name="fileName">Name of the file.</param>
        public GridExcelExport(GridGroupingControl GridContainer, string fileName)
            : base(GridContainer)
        {
            _fileName = fileName;

            _gridContainer = GridContainer;
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets the name of the file.
        /// </summary>
        /// <value>The name of the file.</value>
        public string FileName
        {
            get
            {
                return _fileName;
            }
        }
        internal GridGroupingControl gridContainer
        {
            get
            {
                return _gridContainer;
            }
        }
        #endregion

        #region internal methods

        #region Public methods

        /// <summary>
        /// Exports this instance.
        /// </summary>
        public override void Export()
        {
            IsNested = false;
            IsMultiRow = false;
            rmaxleft = j = maxleft = 0;
            rleft.Clear(); left.Clear();
            if (gridContainer.TableDescriptor.Relations.Count > 0)
            {
                IsNested = true;
            }
            if (gridContainer.TableDescriptor.RowsPerRecord > 1)
            {
                IsMultiRow = true;
            }
            ExcelEngine excelEngine = new ExcelEngine();
            excelEngine.ThrowNotSavedOnDestroy = false;
            _workbook = excelEngine.Excel.Workbooks.Create(1);

            base.Export();
            _workbook.SaveAs(FileName, ExcelSaveType.SaveAsXLS, HttpContext.Current.Response, ExcelDownloadType.PromptDialog);
            _workbook.Close();
            excelEngine.Dispose();
        }
        internal bool IsNested
        {
            get
            {
                return this._isNested;
            }
            set
            {
                this._isNested = value;
            }
        }
        internal bool IsMultiRow
        {
            get
            {
                return this._isMultiRow;
            }
            set
            {
                this._isMultiRow = value;
            }
        }
        internal IWorksheet Sheet
        {
            get
            {
                if (_sheet != null)
                {
                    return _sheet;
                }
                if (_workbook == null)
                {
                    return null;
                }
                return _workbook.Worksheets[0];

            }
            set
            {
                _sheet = value;
            }
        }
        #endregion

        #region Protected HookUp methods for Localized GridList Excel Export

        /// <summary>
        /// Copies the style info defined for the cell to the Excel cell.
        /// </summary>
        /// <param name="style">Style information defined in the Grid Container.</param>
        /// <param name="rowIdx">Row in Excel sheet to hold the style</param>
        /// <param name="colIdx">Column in Excel sheet to hold the style</param>
        protected override void CopyStyles(GridTableCellStyleInfo style, int rowIdx, int colIdx)
        {
            IRange srcRange = Sheet[rowIdx, colIdx];
            if (UseAutoformat)
            {
                ExcelKnownColors RecordFieldCell = (ExcelKnownColors)8;
                ExcelKnownColors AlternateRecordFieldCell = (ExcelKnownColors)9;
                ExcelKnownColors ColumnHeaderCell = (ExcelKnownColors)10;

                switch (Autoformat)
                {
                    case "Office 2003 Blue":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Office2003Blue.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Office2003Blue.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Office2003Blue.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;

                    case "Office 2003 Olive":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Office2003Olive.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Office2003Olive.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Office2003Olive.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;

                    case "Office 2003 Silver":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Office2003Silver.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Office2003Silver.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Office2003Olive.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;

                    case "Office 2007 Blue":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Office2007Blue.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Office2007Blue.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Office2007Blue.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;
                    case "Office 2007 Black":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Office2007Black.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Office2007Black.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Office2007Black.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;
                    case "Office 2007 Silver":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Office2007Silver.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Office2007Silver.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Office2007Silver.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;

                    case "Monochrome":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Monochrome.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Monochrome.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Monochrome.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;

                    case "Vista":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Vista.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Vista.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Vista.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;
                    case "Orange":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Orange.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Orange.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Office2003Olive.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;
                    case "Green":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, Green.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, Green.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Green.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;
                    case "Sandy Brown":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, SandyBrown.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, SandyBrown.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, Office2003Olive.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;
                    case "Dark Yellow Green":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, DarkYellowGreen.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, DarkYellowGreen.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, DarkYellowGreen.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;
                    case "Navy Blue":
                        switch (style.TableCellIdentity.TableCellType)
                        {
                            case GridTableCellType.RecordFieldCell:
                                this._workbook.SetPaletteColor(8, NavyBlue.RecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = RecordFieldCell;
                                break;
                            case GridTableCellType.AlternateRecordFieldCell:
                                this._workbook.SetPaletteColor(9, NavyBlue.AlternateRecordFieldCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = AlternateRecordFieldCell;
                                break;
                            case GridTableCellType.EmptyCell:
                            case GridTableCellType.TopLeftHeaderCell:
                            case GridTableCellType.ColumnHeaderCell:
                                this._workbook.SetPaletteColor(10, NavyBlue.ColumnHeaderCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = ColumnHeaderCell;
                                break;
                        }
                        break;
                }
                return;

            }
            CopyBrush(style, srcRange);
            CopyFont(style, srcRange);
        }

        /// <summary>
        /// Copies the style info defined for the row to the Excel cell.
        /// </summary>
        /// <param name="styleInfo">Style information defined in the Grid List Container.</param>
        /// <param name="style">Kind of row the cell belongs to.</param>
        /// <param name="rowIdx">Row in Excel sheet to hold the style.</param>
        /// <param name="colIdx">Column in Excel sheet to hold the style.</param>
        protected override void CopyStyles(Syncfusion.Windows.Forms.Grid.GridStyleInfo styleInfo, CellStyleInfoType style, int rowIdx, int colIdx)
        {
            IRange srcRange = Sheet[rowIdx, colIdx];
            if (UseAutoformat)
            {
                ExcelKnownColors GroupCaptionCell = (ExcelKnownColors)8;
                ExcelKnownColors SummaryRowCell = (ExcelKnownColors)9;

                switch (Autoformat)
                {
                    case "Office 2003 Blue":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Office2003Blue.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Office2003Blue.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Office2003Blue.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Office 2003 Olive":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Office2003Olive.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Office2003Olive.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Office2003Olive.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Office 2003 Silver":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Office2003Silver.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Office2003Silver.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Office2003Silver.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Office 2007 Blue":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Office2007Blue.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Office2007Blue.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Office2007Blue.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Office 2007 Silver":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Office2007Silver.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Office2007Silver.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Office2007Silver.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Office 2007 Black":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Office2007Black.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Office2007Black.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Office2007Black.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Monochrome":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Monochrome.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Monochrome.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Monochrome.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Vista":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Vista.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Vista.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Vista.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Orange":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Orange.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Orange.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Orange.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Green":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, Green.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, Green.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = Green.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Sandy Brown":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, SandyBrown.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, SandyBrown.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = SandyBrown.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Dark Yellow Green":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, DarkYellowGreen.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, DarkYellowGreen.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = DarkYellowGreen.EmptyFieldCell;
                                break;
                        }
                        break;
                    case "Navy Blue":
                        switch (style)
                        {
                            case CellStyleInfoType.CaptionRow:
                                this._workbook.SetPaletteColor(8, NavyBlue.GroupCaptionCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.Font.Bold = true;
                                srcRange.CellStyle.ColorIndex = GroupCaptionCell;
                                break;
                            case CellStyleInfoType.SummaryRow:
                                this._workbook.SetPaletteColor(9, NavyBlue.SummaryRowCell);
                                srcRange.CellStyle.Font.Color = ExcelKnownColors.Black;
                                srcRange.CellStyle.Font.FontName = "Tahoma";
                                srcRange.CellStyle.Font.Size = 8;
                                srcRange.CellStyle.ColorIndex = SummaryRowCell;
                                break;
                            case CellStyleInfoType.EmptyRow:
                                srcRange.CellStyle.Color = NavyBlue.EmptyFieldCell;
                                break;
                        }
                        break;

                }
                return;

            }
            CopyBrush(styleInfo, srcRange);
            CopyFont(styleInfo, srcRange);
        }

        private void CopyBrush(Syncfusion.Windows.Forms.Grid.GridStyleInfo gridCell, IRange range)
        {

            if (gridCell.Interior.Style == Syncfusion.Drawing.BrushStyle.Pattern)
            {
                range.CellStyle.PatternColor = gridCell.Interior.ForeColor;
                range.CellStyle.Color = gridCell.Interior.BackColor;
            }
            else if (gridCell.Interior.Style == Syncfusion.Drawing.BrushStyle.Solid)
                range.CellStyle.Color = gridCell.Interior.BackColor;
        }

        private void CopyFont(Syncfusion.Windows.Forms.Grid.GridStyleInfo style, IRange range)
        {
            IStyle excelStyle = range.CellStyle;
            IFont font = excelStyle.Font;
            Syncfusion.Windows.Forms.Grid.GridFontInfo gStyle = style.Font;
            font.RGBColor = style.TextColor;
            font.Size = (double)(Convert.ToInt32(gStyle.Size) == 0 ? 8 : Convert.ToInt32(gStyle.Size));
            font.FontName = gStyle.Facename;
            font.Strikethrough = gStyle.Strikeout;
            font.Underline = gStyle.Underline ? ExcelUnderline.Single : ExcelUnderline.None;
            font.Italic = gStyle.Italic;
            font.Bold = gStyle.Bold;
        }
        #endregion

        #region Called from Export Template's methods

        /// <summary>
        /// To set Table options to export.
        /// </summary>
        /// <param name="tableOptions">represents TableOptions.</param>
        /// <param name="Idx">represents value of row or column.</param>
        /// <param name="value">TableOptions corresponding value.</param>
        protected override void SetTableOptions(TableOptions tableOptions, int Idx, int value)
        {
            switch (tableOptions)
            {
                case TableOptions.ColumnHeaderRowHeight:
                case TableOptions.CaptionRowHeight:
                    Sheet.SetRowHeightInPixels(Idx, value);
                    break;
                case TableOptions.RowHeaderColumnWidth:
                    break;
                case TableOptions.RecordRowHeight:
                    Sheet.SetRowHeightInPixels(Idx, value);
                    break;
            }
            return;
        }

        #region ExportRecordRow

        protected override void ExportRecordRow(int rowIdx, int colIdx, object value)
        {
            IRange range = Sheet[rowIdx, colIdx];
            range.Value2 = value != null ? value : string.Empty;
        }

        /// <summary>
        /// Exports the record row.
        /// </summary>
        /// <param name="rowIdx">Row index.</param>
        /// <param name="colIdx">Column index.</param>
        /// <param name="value">Row value.</param>
        protected override void ExportRecordRow(int rowIdx, int colIdx, string value)
        {
            IRange range = Sheet[rowIdx, colIdx];
            range.Text = value;
        }

        protected override void ExportRecordRow(GridTableCellStyleInfo style, int rowIdx, int colIdx, Syncfusion.Windows.Forms.Grid.GridRangeInfo gridRange, object value, int i)
        {
            if (colIdx == 0)
            {
                colIdx = 1; rmaxleft = 0;
                if (rowIdx != 4)
                {
                    j++;
                }
            }
            else
                colIdx++;
            if (rowIdx > 4)
            {
                rowIdx = rowIdx + j;
            }
            rleft.Add(gridRange.Left);
            if (i == 0)
            {
                rleft.Sort();
                rmaxleft = rmaxleft + Convert.ToInt32(rleft[rleft.Count - 1]);
                rleft.Clear();

            }
            rowIdx += 2;
            int r, c, rlast, clast;
            r = rowIdx + gridRange.Top;
            c = colIdx + gridRange.Left;
            c = c + rmaxleft;
            colIdx = colIdx + rmaxleft;
            rlast = rowIdx + gridRange.Bottom; clast = colIdx + gridRange.Right;
            IRange range = Sheet[r, c];
            range.Value2 = value != null ? value : string.Empty;
            Sheet.Range[r, c, rlast, clast].Merge();
            CopyStyles(style, r, c);
        }

        protected override void ExportRecordRow(GridTableCellStyleInfo style, int rowIdx, int colIdx, Syncfusion.Windows.Forms.Grid.GridRangeInfo gridRange, string value, int i)
        {
            if (colIdx == 0)
                maxleft = 0;
            left.Add(gridRange.Left);
            if (i == 0)
            {
                left.Sort();
                maxleft = maxleft + Convert.ToInt32(left[left.Count - 1]);
                left.Clear();

            }
            rowIdx++;
            colIdx++;
            int r, c, rlast, clast;
            r = rowIdx + gridRange.Top;
            c = colIdx + gridRange.Left;
            c = c + maxleft;
            colIdx = colIdx + maxleft;
            rlast = rowIdx + gridRange.Bottom; clast = colIdx + gridRange.Right;
            IRange range = Sheet[r, c];
            range.Text = value != null ? value : string.Empty;
            Sheet.Range[r, c, rlast, clast].Merge();
            CopyStyles(style, r, c);
        }

        #endregion

        #region MergeCells

        /// <summary>
        /// Merge the cells. 
        /// </summary>
        /// <param name="rowIdx">Row index of merged range.</param>
        /// <param name="colIdx">Column index of the merged range.</param>
        /// <param name="lastRowIdx">Last row index of merged range.</param>
        /// <param name="lastColIdx">Last column index of merged range.</param>
        protected override void MergeCells(int rowIdx, int colIdx, int lastRowIdx, int lastColIdx)
        {
            if (IsNested || IsMultiRow)
            {
                Sheet[rowIdx, colIdx, lastRowIdx, lastColIdx + 1].Merge();
            }
            else
            {
                Sheet[rowIdx, colIdx, lastRowIdx, lastColIdx].Merge();
            }
        }
        #endregion
        #endregion
        #endregion
    }
}
