using System;
using System.Collections;
using System.Collections.Generic;
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Grouping;
using Syncfusion.Web.UI.WebControls.Grid.Grouping;
using Syncfusion.Web.UI.WebControls.Shared.Common;

    #region GridExcelExportBase
    /// <summary>
    /// Defines methods and properties that enable subclasses to perform exporting of GridGroupingControl into a Excel Format
    /// </summary>
    public abstract class GridExcelExportBase
    {
        #region private fields
        private GridGroupingControl _gridGroupingControl;
        private ConverterOptionsExt _converterOptions;
        private int _colCount;

        #endregion
        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="GridExcelExportBase"/> class.
        /// </summary>
        /// <param name="GridContainer">The container.</param>
        public GridExcelExportBase(GridGroupingControl GridContainer)
        {
            _gridGroupingControl = GridContainer;
            // By default every visible column of the top-level table descriptor is exported.
            _colCount = _gridGroupingControl.TableDescriptor.VisibleColumns.Count;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="GridExcelExportBase"/> class.
        /// </summary>
        /// <param name="GridContainer">The container.</param>
        /// <param name="ConverterOptionsExt">The converter options ext.</param>
        public GridExcelExportBase(GridGroupingControl GridContainer, ConverterOptionsExt ConverterOptionsExt)
            : this(GridContainer)
        {
            _converterOptions = ConverterOptionsExt;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="GridExcelExportBase"/> class.
        /// </summary>
        /// <param name="GridContainer">The container.</param>
        /// <param name="ConverterOptionsExt">The converter options ext.</param>
        /// <param name="ColCount">The col count.</param>
        public GridExcelExportBase(GridGroupingControl GridContainer, ConverterOptionsExt ConverterOptionsExt, int ColCount)
            : this(GridContainer, ConverterOptionsExt)
        {
            // A caller may export fewer columns than are visible but never more; a larger value
            // throws here.
            if (ColCount > _gridGroupingControl.TableDescriptor.VisibleColumns.Count)
                throw new ArgumentOutOfRangeException("Cannot set column count, since it is bigger than the original visible columns collection");
            _colCount = ColCount;
        }
        #endregion
        #region Property

        /// <summary>
        /// Gets the grid grouping control.
        /// </summary>
        /// <value>The grid grouping control.</value>
        public GridGroupingControl GridGroupingControl
        {
            get { return _gridGroupingControl; }
        }

        /// <summary>
        /// Gets the autoformat.
        /// </summary>
        /// <value>The autoformat.</value>
        public string Autoformat
        {
            get
            {
                // With no grid the name is empty rather than null.
                if (_gridGroupingControl != null)
                    return ((IAutoFormat)_gridGroupingControl).AutoFormat;
                return String.Empty;
            }
        }

        /// <summary>
        /// Gets a value indicating whether [use autoformat].
        /// </summary>
        /// <value><c>true</c> if [use autoformat]; otherwise, <c>false</c>.</value>
        public bool UseAutoformat
        {
            get
            {
                if (_gridGroupingControl != null)
                    return ((IAutoFormat)_gridGroupingControl).AutoFormat != "None";
                return false;

            }
        }
        /// <summary>
        /// Gets the converter options ext.
        /// </summary>
        /// <value>The converter options ext.</value>
        public ConverterOptionsExt ConverterOptionsExt
        {
            get
            {
                return _converterOptions;
            }
        }

        /// <summary>
        /// Gets the count of the col.
        /// </summary>
        /// <value>The count of the col.</value>
        public int ColCount
        {
            get
            {
                return _colCount;
            }
        }

        /// <summary>
        /// Specifies whether or not to export Nested Table contents
        /// </summary>
        /// <value>The export nested table.</value>
        public bool ExportNestedTable
        {
            get
            {
                return _exportNestedTable;
            }
            set
            {
                _exportNestedTable = value;
            }
        }
        /// <summary>
        /// Nested tables are exported unless a caller turns this off before Export runs.
        /// </summary>
        private bool _exportNestedTable = true;

        #endregion
        #region Virtual Methods
        /// <summary>
        /// Starts exporting the grid.
        /// </summary>
        public virtual void Export()
        {
            Syncfusion.Grouping.Table table = _gridGroupingControl.Table;
            ChildTable tempChildTable = _gridGroupingControl.Table.TopLevelGroup;
            int index = 0;
            // Group depth starts at 1, which is also the first column used for captions and
            // records.
            int groupDepth = 1;
            // index counts output rows and is shared by reference, so nested tables keep writing
            // below their parent rows.
            IterateElements(tempChildTable, ref index, ref groupDepth);
        }
        /// <summary>
        /// Iterates all the display elements in the table and calls for export method for each display element.
        /// </summary>
        /// <param name="childTable"></param>
        /// <param name="index"></param>
        /// <param name="groupIdx"></param>
        private void IterateElements(ChildTable childTable, ref int index, ref int groupIdx)
        {
            // Visible mode walks only the elements on screen; any other option walks every
            // element, collapsed ones included.
            IEnumerable enumDisplay = ConverterOptionsExt == ConverterOptionsExt.Visible ? childTable.DisplayElements : childTable.Elements;

            IEnumerator elements = enumDisplay.GetEnumerator();
            int rowIdx = 0;
            ArrayList arr = new ArrayList();

            // With several rows per record, each record is listed as more than one element, so
            // extra elements are skipped.
            if (GridGroupingControl.TableDescriptor.RowsPerRecord > 1)
            {
                while (elements.MoveNext())
                {
                    Element rowElem = (Element)elements.Current;
                    switch (rowElem.Kind.ToString())
                    {
                        case "Caption":
                            {
                                IterateItems((GridTable)childTable.ParentTable, rowElem, rowIdx, ref index, ref groupIdx);
                                break;
                            }
                        case "Empty":
                            {
                                IterateItems((GridTable)childTable.ParentTable, rowElem, rowIdx, ref index, ref groupIdx);
                                break;
                            }
                        default:
                            {
                                // A record takes RowsPerRecord elements; the ones read first are
                                // skipped and only the last one read is exported.
                                for (int r = 1; r < GridGroupingControl.TableDescriptor.RowsPerRecord && elements.MoveNext(); r++)
                                    rowElem = (Element)elements.Current;
                                IterateItems((GridTable)childTable.ParentTable, rowElem, rowIdx, ref index, ref groupIdx);
                            }
                            break;

                    }
                }
            }
            else
            {


                // With one row per record every element is exported in order.
                while (elements.MoveNext())
                {
                    Element rowElem = (Element)elements.Current;
                    IterateItems((GridTable)childTable.ParentTable, rowElem, rowIdx, ref index, ref groupIdx);
                }
            }
        }
        private void IterateItems(GridTable table, Element rowElem, int rowIdx, ref int index, ref int groupIdx)
        {
            switch (rowElem.Kind)
            {
                case DisplayElementKind.NestedTable:
                    GridNestedTable nestedTable = (GridNestedTable)rowElem;
                    IterateElements(nestedTable.ChildTable, ref index, ref groupIdx);
                    break;
                case DisplayElementKind.Caption:
                    ProcessCaption((GridCaptionRow)rowElem, table, ref index, groupIdx);
                    break;
                case DisplayElementKind.ColumnHeader:
                    ProcessColumnHeader(rowElem, table, rowIdx, ref index, groupIdx);
                    break;
                case DisplayElementKind.Record:
                    ProcessRecordRow(rowElem, (RecordRow)rowElem, table, ref index, ref groupIdx);
                    break;
                case DisplayElementKind.Summary:
                    ProcessSummaryRow((GridSummaryRow)rowElem, table, ref index, ref groupIdx);
                    break;
                // Previews, group headers and group footers produce no output and use no row.
                case DisplayElementKind.RecordPreview:
                case DisplayElementKind.GroupHeader:
                case DisplayElementKind.GroupFooter:
                    break;
                case DisplayElementKind.Empty:
                    // An empty section still takes a row so the following rows keep their spacing.
                    index++;
                    this.CopyStyles(((GridEmptySection)rowElem).Appearance.EmptyCell, CellStyleInfoType.EmptyRow, index, groupIdx);
                    break;
                default:
                    // Unknown element kinds are written as their kind name in column 1 and their
                    // info text in column 2.
                    index++;
                    ExportRecordRow(index, 1, ((DisplayElementKind)rowElem.Kind).ToString());
                    ExportRecordRow(index, 2, rowElem.Info);
                    break;
            }
        }
        /// <summary>
        /// Processes the caption.
        /// </summary>
        /// <param name="captionRow">The caption row.</param>
        /// <param name="table">The table.</param>
        /// <param name="index">The index.</param>
        /// <param name="groupIdx">Index of the group.</param>
        private void ProcessCaption(GridCaptionRow captionRow, GridTable table, ref int index, int groupIdx)
        {
            GridTableDescriptor tableDescriptor = captionRow.ParentTableDescriptor;
            // The caption text and style go one row below the advanced index, the same offset
            // records use.
            index++;
            ExportRecordRow(index + 1, groupIdx, GridEngine.GetGroupCaptionText(captionRow.ParentGroup));
            this.CopyStyles(captionRow.Appearance.GroupCaptionCell, CellStyleInfoType.CaptionRow, index + 1, groupIdx);
            // The height is set on index, while the text goes on index + 1.
            SetTableOptions(TableOptions.CaptionRowHeight, index, tableDescriptor.TableOptions.CaptionRowHeight);
            GridTableModel model = captionRow.ParentTable.TableModel;
            // merge the caption row
            int mergeCellsCount = model.ColCount - model.GetColumnIndentCount();
            // When nothing is left after the indent, no merge is made.
            if (mergeCellsCount > 0)
            {
                MergeCells(index + 1, groupIdx, index + 1, mergeCellsCount - 1);
            }
        }
        /// <summary>
        /// Processes the column header.
        /// </summary>
        /// <param name="recordElement">The record element.</param>
        /// <param name="table">The table.</param>
        /// <param name="rowIdx">Index of the row.</param>
        /// <param name="index">The index.</param>
        /// <param name="groupIdx">Index of the group.</param>
        private void ProcessColumnHeader(Element recordElement, GridTable table, int rowIdx, ref int index, int groupIdx)
        {
            GridColumnHeaderRow GColumnHeaderRow = (GridColumnHeaderRow)recordElement;
            GridTableDescriptor tableDescriptor = (GridTableDescriptor)recordElement.ParentTableDescriptor;
            index++;
            SetTableOptions(TableOptions.ColumnHeaderRowHeight, index, table.TableOptions.ColumnHeaderRowHeight);
            GridColumnSetDescriptorCollection columnSets = tableDescriptor.ColumnSets;
            for (int visibleCol = 0; visibleCol < tableDescriptor.VisibleColumns.Count; visibleCol++)
            {
                GridVisibleColumnDescriptor visibleColDescriptor = tableDescriptor.VisibleColumns[visibleCol];
                // Header styles come from grid row rowIdx + 1, and grid columns are 1-based.
                GridTableCellStyleInfo style = table.GetTableCellStyle(rowIdx + 1, visibleCol + 1);
                if (tableDescriptor.Columns.Contains(visibleColDescriptor.Name))
                {
                    // Columns that belong to a column set are not written here; they are written
                    // through their spans instead.
                    if (!columnSets.Contains(visibleColDescriptor.Name))
                    {
                        ExportRecordRow(index + 1, visibleCol + groupIdx, visibleColDescriptor.Name);
                        CopyStyles(style, index + 1, visibleCol + groupIdx);
                    }
                }
                else
                    ProcessColumnSets(style, tableDescriptor.Columns, tableDescriptor.ColumnSets.GetColumnSetDescriptor(visibleColDescriptor.Name), ref index, ref visibleCol);
            }
        }
        /// <summary>
        /// Processes the column sets.
        /// </summary>
        /// <param name="style">The style.</param>
        /// <param name="columns">The columns.</param>
        /// <param name="colSetDesc">The col set desc.</param>
        /// <param name="index">The index.</param>
        /// <param name="colIdx">Index of the col.</param>
        private void ProcessColumnSets(GridTableCellStyleInfo style, GridColumnDescriptorCollection columns, GridColumnSetDescriptor colSetDesc, ref int index, ref int colIdx)
        {
            // Get the column spans for the columnset
            for (int j = 0; j < colSetDesc.ColumnSpans.Count; j++)
            {
                GridColumnSpanDescriptor colSpanDesc = colSetDesc.ColumnSpans[j];
                String caption = columns.GetColumnDescriptor(colSpanDesc.Name).HeaderText;
                // j, the span's position within the set, goes to the hook together with the span's
                // range so the subclass can place it.
                ExportRecordRow(style, index, colIdx, colSpanDesc.Range, caption, j);
            }
        }
        /// <summary>
        /// Processes the record row.
        /// </summary>
        /// <param name="rowElem">The row elem.</param>
        /// <param name="recordElement">The record element.</param>
        /// <param name="table">The table.</param>
        /// <param name="index">The index.</param>
        /// <param name="groupIdx">Index of the group.</param>
        private void ProcessRecordRow(
                                        Element rowElem,
                                        RecordRow recordElement,
                                        GridTable table,
                                        ref int index,
                                        ref int groupIdx
            ) 
        {
            GridTableDescriptor tableDesc = (GridTableDescriptor)recordElement.ParentTableDescriptor;
            FieldDescriptorCollection dataRows = ((RecordRow)recordElement).ParentTable.TableDescriptor.Fields;

            // The row height is set on the row before the increment, while values go on index + 1.
            SetTableOptions(TableOptions.RecordRowHeight, index, table.TableOptions.RecordRowHeight);
            index = index + 1;

            GridColumnSetDescriptorCollection columnSets = tableDesc.ColumnSets;

            GridTableCellStyleInfo style = null;
			// get record
			int colCount = tableDesc.VisibleColumns.Count;
            for (int j = 0; j < colCount; j++)
            {
				// Record values are shifted right by the group depth, so nested records indent one
				// column per level.
				int colIdx = groupIdx + j;
				GridVisibleColumnDescriptor cd = tableDesc.VisibleColumns[j];

				if (tableDesc.Columns.Contains(cd.Name))
                {
                    // Render actual cell
					
                    style = table.GetTableCellStyle(Element.GetRecord(recordElement), cd);
                    if (!columnSets.Contains(cd.Name))
                    {
                        FieldDescriptor fd = dataRows[cd.Name];
                        ExportRecordRow(index + 1, colIdx, recordElement.ParentRecord.GetValue(fd));
                        CopyStyles(style, index + 1, colIdx);
                    }
                }
                else
                {
                    // Check all ColumnSpans
                    ProcessColumnSets(recordElement, table, style, tableDesc.ColumnSets.GetColumnSetDescriptor(cd.Name), ref index, ref j);
                }

            }

            // Output nested tables
            Record recItem = Element.GetRecord(recordElement);
            int nestedTablesCount = recItem.NestedTables.Count;
            if (_exportNestedTable)
            {
                for (int i = 0; i < nestedTablesCount; i++)
                {
                    // The depth goes up for each nested table so its rows indent, and goes back
                    // down once that table has been written.
                    groupIdx = groupIdx + 1;
                    IterateElements(recItem.NestedTables[i].ChildTable, ref index, ref groupIdx);
                    --groupIdx;
                }
            }
        }

        /// <summary>
        /// Groups the cells.
        /// </summary>
        protected virtual void GroupCells()
        {
        }
        /// <summary>
        /// Processes the column sets.
        /// </summary>
        /// <param name="recordElement">The record element.</param>
        /// <param name="table">The table.</param>
        /// <param name="style">The style.</param>
        /// <param name="colSetDesc">The col set desc.</param>
        /// <param name="index">The index.</param>
        /// <param name="colIdx">Index of the col.</param>
        private void ProcessColumnSets(
            RecordRow recordElement, 
            GridTable table,
            GridTableCellStyleInfo style, 
            GridColumnSetDescriptor colSetDesc, 
            ref int index, 
            ref int colIdx
            ) 
        {
            // Get the column spans for the columnset
            for (int j = 0; j < colSetDesc.ColumnSpans.Count; j++)
            {
                GridColumnSpanDescriptor colSpanDesc = colSetDesc.ColumnSpans[j];

                // The value of each span comes from the record's own table fields, looked up by
                // the span's name.
                FieldDescriptor fd = ((RecordRow)recordElement).ParentTable.TableDescriptor.Fields[colSpanDesc.Name];
                style = table.GetTableCellStyle(Element.GetRecord(recordElement), fd);
                ExportRecordRow(style, index, colIdx, colSpanDesc.Range, recordElement.ParentRecord.GetValue(fd), j);
            }
        }
        /// <summary>
        /// Processes the summary row.
        /// </summary>
        /// <param name="summaryRowElem">The summary row elem.</param>
        /// <param name="table">The table.</param>
        /// <param name="index">The index.</param>
        /// <param name="groupIdx">Index of the group.</param>
        private void ProcessSummaryRow(GridSummaryRow summaryRowElem, GridTable table, ref int index, ref int groupIdx)
        {
            GridTableDescriptor tDesc = summaryRowElem.ParentTableDescriptor;
            GridSummaryRowDescriptor summaryDesc = summaryRowElem.SummaryRowDescriptor;

            // Summary rows write on index + 1, the same offset captions and records use.
            index = index + 1;

            ExportRecordRow(index + 1, groupIdx, summaryDesc.Title);
            this.CopyStyles(summaryDesc.Appearance.SummaryTitleCell, CellStyleInfoType.SummaryRow, index + 1, groupIdx);
            // The empty-cell style is applied to the same cell as the title, after the title
            // style.
            this.CopyStyles(summaryDesc.Appearance.SummaryEmptyCell, CellStyleInfoType.SummaryRow, index + 1, groupIdx);
            SetTableOptions(TableOptions.RecordRowHeight, index, table.TableOptions.RecordRowHeight);
            // render SummaryFields
            for (int i = 0; i < summaryDesc.SummaryColumns.Count; i++)
            {
                GridSummaryColumnDescriptor colDesc = summaryDesc.SummaryColumns[i];
                // Summary columns start after the title cell and are shifted by the group depth.
                ExportRecordRow(index + 1, groupIdx + i + 1, colDesc.GetDisplayText(summaryRowElem.ParentGroup));
                this.CopyStyles(table.Appearance.SummaryFieldCell, CellStyleInfoType.SummaryRow, index + 1, groupIdx + i + 1);
            }
        }
        /// <summary>
        /// Copies the styles.
        /// </summary>
        /// <param name="style">The style.</param>
        /// <param name="index">The index.</param>
        /// <param name="colIdx">Index of the col.</param>
        protected abstract void CopyStyles(GridTableCellStyleInfo style, int index, int colIdx);

        /// <summary>
        /// Copies the styles.
        /// </summary>
        /// <param name="styleInfo">The style info.</param>
        /// <param name="style">The style.</param>
        /// <param name="index">The index.</param>
        /// <param name="colIdx">Index of the col.</param>
        protected abstract void CopyStyles(GridStyleInfo styleInfo, CellStyleInfoType style, int index, int colIdx);

        /// <summary>
        /// Sets the table options.
        /// </summary>
        /// <param name="tableOptions">The table options.</param>
        /// <param name="index">The index.</param>
        /// <param name="value">The value.</param>
        protected abstract void SetTableOptions(TableOptions tableOptions, int index, int value);

		/// <summary>
		/// Exports the record row.
		/// </summary>
		/// <param name="index">The index.</param>
		/// <param name="colIdx">Index of the col.</param>
		/// <param name="value">The value.</param>
        protected abstract void ExportRecordRow(int index, int colIdx, object value);

        /// <summary>
        /// Exports the record row.
        /// </summary>
        /// <param name="index">The index.</param>
        /// <param name="colIdx">Index of the col.</param>
        /// <param name="value">The value.</param>
        protected abstract void ExportRecordRow(int index, int colIdx, string value);

        /// <summary>
        /// Exports the record row.
        /// </summary>
        /// <param name="style">The style.</param>
        /// <param name="index">The index.</param>
        /// <param name="colIdx">Index of the col.</param>
        /// <param name="gridRange">The grid range.</param>
        /// <param name="value">The value.</param>
        /// <param name="i">The i.</param>
        protected abstract void ExportRecordRow(GridTableCellStyleInfo style,
            int index, int colIdx, GridRangeInfo gridRange, object value, int i);

        /// <summary>
        /// Exports the record row.
        /// </summary>
        /// <param name="style">The style.</param>
        /// <param name="index">The index.</param>
        /// <param name="colIdx">Index of the col.</param>
        /// <param name="gridRange">The grid range.</param>
        /// <param name="value">The value.</param>
        /// <param name="i">The i.</param>
        protected abstract void ExportRecordRow(GridTableCellStyleInfo style,
            int index, int colIdx, GridRangeInfo gridRange, string value, int i);

        /// <summary>
        /// Merges the cells.
        /// </summary>
        /// <param name="index">The index.</param>
        /// <param name="colIdx">Index of the col.</param>
        /// <param name="lastindex">The lastindex.</param>
        /// <param name="lastColIdx">Last index of the col.</param>
        protected abstract void MergeCells(int index, int colIdx,int lastindex, int lastColIdx);
        #endregion
    }
    #endregion
