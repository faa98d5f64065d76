namespace Syncfusion.Grouping
{
	using System;
	using System.Collections;
	
	using Syncfusion.Windows.Forms.Grid;

	#region GridWordExportBase
	using Syncfusion.Grouping;
    using Syncfusion.Web.UI.WebControls.Grid.Grouping;
    
    /// <summary>
	/// Base class that walks the elements of a grouping grid and exports them.
	/// </summary>
	public abstract class GridWordExportBase
	{
		private GridGroupingControl _gridGroupingControl;
        private ConverterOptionsExt _converterOptions;
        private int _colCnt;
		private int _colCount;
        private bool _exportNestedTable=true;
       

        #region Construction

		/// <summary>
		///     Initializes new instance of <b>GridWordExportBase</b> class.
        /// </summary>
		/// <param name='GridContainer'>The reference to object for operating with grid group.</param>
        public GridWordExportBase(GridGroupingControl GridContainer)
        {
            _gridGroupingControl=GridContainer;

            // Defaults to the visible column count at construction time. Later changes to the
            // visible columns are not picked up.
            _colCount=_gridGroupingControl.TableDescriptor.VisibleColumns.Count;
        }

        /// <summary>
		///     Initializes new instance of <b>GridWordExportBase</b> class.
		/// </summary>
		/// <param name='GridContainer'>The reference to object for operating with grid group.</param>
		/// <param name='ConverterOptionsExt'>Options to be used by the converter</param>
		public GridWordExportBase(GridGroupingControl GridContainer,ConverterOptionsExt ConverterOptionsExt) : this(GridContainer)
        {
            _converterOptions = ConverterOptionsExt;
        }

        /// <summary>
		///     Initializes new instance of <b>GridWordExportBase</b> class.
		/// </summary>
		/// <param name='GridContainer'>The reference to object for operating with grid group.</param>
		/// <param name="ConverterOptionsExt">Options to be used by the converter</param>
		/// <param name="ColCount">Column count to export</param>
		/// <remarks>For specifying the number of columns explicitly, use this <b>Constructor</b>.
		/// The column count cannot exceed the number of visible columns.</remarks>
        public GridWordExportBase(GridGroupingControl GridContainer,ConverterOptionsExt ConverterOptionsExt, int ColCount) : this(GridContainer,ConverterOptionsExt)
        {
			// Only counts larger than the visible column count are rejected. An equal count is
			// accepted.
			if(ColCount>_gridGroupingControl.TableDescriptor.VisibleColumns.Count)
			{
				throw new ArgumentOutOfRangeException("Cannot set column count, since it is bigger than the original visible columns collection");
			}
            _colCount=ColCount;

        }
        #endregion

        #region Properties

        /// <summary>
        /// The instance of GridGroupingControl
        /// </summary>
        public GridGroupingControl GridGroupingControl
        {
        	get{return _gridGroupingControl;}
        }
        
        /// <summary>
        /// The auto format of the grouping control
        /// </summary>
        public string Autoformat
        {
        	get
            { 
				if( _gridGroupingControl!=null)
				{
					Syncfusion.Web.UI.WebControls.Shared.Common.IAutoFormat autoField = _gridGroupingControl as Syncfusion.Web.UI.WebControls.Shared.Common.IAutoFormat;
					return autoField.AutoFormat;
				}
				else
					return string.Empty;
            }
        }
        
        /// <summary>
        /// Specifies wheteher autoformat is applied for grouping control
        /// </summary>
        public bool UseAutoformat
        {
        	get
            { 
				if( _gridGroupingControl!=null)
				{
					Syncfusion.Web.UI.WebControls.Shared.Common.IAutoFormat autoField = _gridGroupingControl as Syncfusion.Web.UI.WebControls.Shared.Common.IAutoFormat;
					// Reports false when there is no grid, when the grid does not implement
					// IAutoFormat, or when its format is "None".
					if(autoField != null && autoField.AutoFormat != "None")
					{
						return true;
					}
					else
					{
						return false;
					}
				}
				else
					return false;
            }
        }

        /// <summary>
        /// Gets the converter options
        /// </summary>
        public ConverterOptionsExt ConverterOptionsExt
        {
            get {return _converterOptions;}
        }
        
        internal int ccount
        {
        	get {return _colCnt;}
        	set {_colCnt = value;}
        }
        
        internal int ColCount
        {
        	get {return _colCount;}
        }
        
        /// <summary>
        /// Specifies whether to export nested table contents
        /// </summary>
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
        #endregion
         
        /// <summary>
		/// Exports the contents of the grouping grid.
		/// </summary>
		public virtual void Export()
		{
			GridTable gridTable=_gridGroupingControl.Table;
			ChildTable tble  = _gridGroupingControl.Table.TopLevelGroup;
			int index=0, groupIdx=0;
			// index is a running row counter shared by reference across the whole recursion. Each
			// exported row kind increments it once. groupIdx is the column offset for the current
			// nesting level.
			IterateElements(tble, ref index, ref groupIdx);
		}

		private void IterateElements(ChildTable childTable, ref int index, ref int groupIdx)
		{
			IEnumerable childElements;
			// The property value is compared against the enum member Visible. Any other value
			// walks Elements, which includes collapsed content, while Visible walks only
			// DisplayElements. The first constructor leaves the field at the enum's default value.
			if(ConverterOptionsExt!=ConverterOptionsExt.Visible)
				childElements = childTable.Elements;
			else
				childElements = childTable.DisplayElements;
	
			IEnumerator e = childElements.GetEnumerator();
			// rowIdx stays 0 for the whole walk, so column header styles are always read from
			// table row 1.
			int rowIdx = 0;

			RuntimeElementsInTableCollection tblElements = (RuntimeElementsInTableCollection)childTable.DisplayElements;
			int cnt = tblElements.Count;
			
			// With more than one row per record, every element other than a caption or empty
			// section is consumed RowsPerRecord at a time, and only the last one read reaches
			// IterateItems.
			if(_gridGroupingControl.TableDescriptor.RowsPerRecord > 1)
			{
                while (e.MoveNext())
                {
                    Element recordElement = (Element)e.Current;
                    string recordkind = recordElement.Kind.ToString();
                    switch (recordkind)
                    {
                        case "Empty":
                        case "Caption":
                            IterateItems((GridTable)childTable.ParentTable, recordElement, rowIdx, ref index, ref groupIdx);
                            break;
                        default:
                            for (int r = 1; r < _gridGroupingControl.TableDescriptor.RowsPerRecord && e.MoveNext(); r++)
                                recordElement = (Element)e.Current;
                            IterateItems((GridTable)childTable.ParentTable, recordElement, rowIdx, ref index, ref groupIdx);
                            break;
                    }
                }
            }
            else
            {
                while (e.MoveNext())
                {
                   Element  tableElement= (Element)e.Current;
                    IterateItems((GridTable)childTable.ParentTable, tableElement, rowIdx, ref index, ref groupIdx);
                }
            }
        }
        
        private void IterateItems(GridTable table, Element rowElem, int rowIdx, ref int index, ref int groupIdx)
        {
			RuntimeElementsInTableCollection tblElements = (RuntimeElementsInTableCollection)table.DisplayElements;
			int cnt = tblElements.Count;
			switch(rowElem.Kind)
			{
				case DisplayElementKind.NestedTable:
				
					GridNestedTable gridTable = (GridNestedTable)rowElem;
					IterateElements(gridTable.ChildTable, ref index, ref groupIdx);
					// Returns without consuming a row itself. Only the nested table's own elements
					// advance the counter.
					return;
					
				case DisplayElementKind.Caption:
				
					GridCaptionRow captionRow = (GridCaptionRow)rowElem;
					ProcessCaption(captionRow, table, ref index, groupIdx);
					break;
					
				case DisplayElementKind.ColumnHeader:
				
					ProcessColumnHeader(rowElem, table, rowIdx, ref index, groupIdx);
					break;
					
				case DisplayElementKind.Record:
				
					RecordRow recordRow = (RecordRow)rowElem;
					ProcessRecordRow(rowElem, recordRow, table, ref index, ref groupIdx);
					break;
					
				case DisplayElementKind.Summary:

					GridSummaryRow summaryRow = (GridSummaryRow)rowElem;
					ProcessSummaryRow(summaryRow, table, ref index, ref groupIdx);
					break;
				
				case DisplayElementKind.None:
				case DisplayElementKind.FilterBar:
				case DisplayElementKind.AddNewRecord:
				case DisplayElementKind.GroupFooter:
                case DisplayElementKind.GroupHeader:
                case DisplayElementKind.GroupPreview:
					// Filter bars, add-new rows, group headers, group footers, previews and None
					// elements each take one row. The kind name goes in column 1 and Info in
					// column 2, with no styling.
					index++;
					ExportRecordRow(index, 1, rowElem.Kind.ToString());
					ExportRecordRow(index, 2, rowElem.Info);
					return;
					
				case DisplayElementKind.Empty:
				
					GridEmptySection emptyItem = (GridEmptySection)rowElem;
					// Empty sections take a row and receive the empty-cell style but no value.
					index++;
					CopyStyles(
						((GridEmptySection)rowElem).Appearance.EmptyCell,
						CellStyleInfoType.EmptyRow,
						index,
						groupIdx);
					break;
					
				default:
				
					break;
			}
		}	
        
        private void ProcessCaption(GridCaptionRow captionRow, GridTable table, ref int index, int groupIdx)
        {
			GridTableDescriptor tableDescriptor = captionRow.ParentTableDescriptor;
			
			// Caption text, style and merge all target the row after the incremented counter,
			// starting at column groupIdx.
			index++;
			// Inserting value into the cell
			ExportRecordRow(index+1, groupIdx, (string)GridEngine.GetGroupCaptionText(captionRow.ParentGroup));
			// Formatting
			CopyStyles(
				captionRow.Appearance.GroupCaptionCell,
				CellStyleInfoType.CaptionRow,
				index+1,
				groupIdx);
				
			GridTableModel tblModel = captionRow.ParentTable.TableModel;
			// This is the caption's merge width in table-model columns without the indent columns.
			// For example, a ColCount of 6 with 2 indent columns gives rc 4, so columns groupIdx
			// through 3 are merged on the caption row. When rc is zero or less, no merge is done.
			int rc = tblModel.ColCount - tblModel.GetColumnIndentCount();
			if(rc > 0) 
				MergeCells(index+1, groupIdx, index+1,rc-1);
        }	
        
        private void ProcessColumnHeader(Element recordElement, GridTable table, int rowIdx, ref int index, int groupIdx)
        {
			GridColumnHeaderRow columnHeader = (GridColumnHeaderRow)recordElement;
			GridTableDescriptor tableDescriptor = (GridTableDescriptor)recordElement.ParentTableDescriptor;
			GridTableCellStyleInfo style = null;
			index++;
			GridColumnSetDescriptorCollection columnSets = tableDescriptor.ColumnSets;
			for(int i = 0; i < tableDescriptor.VisibleColumns.Count; i++)
			{
				GridVisibleColumnDescriptor visibleColumnDescriptor
					= tableDescriptor.VisibleColumns[i];

				style = table.GetTableCellStyle(
					rowIdx+1, i+1);
				if(tableDescriptor.Columns.Contains(
					visibleColumnDescriptor.Name))
				{
					// Plain columns export the column name, not its HeaderText, at column i +
					// groupIdx. Names not found in Columns are treated as column sets.
					if(!columnSets.Contains(visibleColumnDescriptor.Name))
					{
						// Inserting value into the cell
						ExportRecordRow(
							index + 1,
							i + groupIdx,
							(string)visibleColumnDescriptor.Name);
						// Formatting
						CopyStyles(style, index+1, i+groupIdx);
					}
				}
				else
				{
					ProcessColumnSets(
						style,
						tableDescriptor.Columns,
						tableDescriptor.ColumnSets.GetColumnSetDescriptor(
							visibleColumnDescriptor.Name), ref index, ref i);
				}
			}
        }
        
        private void ProcessColumnSets(
			GridTableCellStyleInfo style,
			GridColumnDescriptorCollection columns,
			GridColumnSetDescriptor colSetDesc, ref int index, ref int colIdx)
        {
			// Each span of the set is written with its own range and HeaderText at the counter
			// row. index and colIdx are passed by reference but are not changed here.
			for(int c = 0; c < colSetDesc.ColumnSpans.Count; c++)
			{
				GridColumnSpanDescriptor csd = colSetDesc.ColumnSpans[c];
				string headerText = columns.GetColumnDescriptor(
					csd.Name).HeaderText;
				// Value insertion
				ExportRecordRow(style, index, colIdx, csd.Range, (string)headerText, c);
			}
        }
        
        private void ProcessRecordRow(Element rowElem, RecordRow recordElement, GridTable table, ref int index, ref int groupIdx)
		{
			GridTableDescriptor tableDescriptor = (GridTableDescriptor)recordElement.ParentTableDescriptor;
			
			FieldDescriptorCollection _fields = recordElement.ParentTable.TableDescriptor.Fields;
						
			index++;
			GridColumnSetDescriptorCollection columnSets = tableDescriptor.ColumnSets;
			GridTableCellStyleInfo style = null;
			for(int i = 0; i < tableDescriptor.VisibleColumns.Count; i++)
			{
				// The record cell column is the visible column position plus the current nesting
				// offset.
				int colIdx = groupIdx + (int)(i);
				GridVisibleColumnDescriptor visibleColumnDescriptor
					= tableDescriptor.VisibleColumns[i];

				if(tableDescriptor.Columns.Contains(
					visibleColumnDescriptor.Name))
				{
					style = table.GetTableCellStyle(
						Element.GetRecord(recordElement),
						visibleColumnDescriptor);
					if(!columnSets.Contains(
						visibleColumnDescriptor.Name))
					{
						// Value insertion
						FieldDescriptor fieldDescriptor
							= _fields[visibleColumnDescriptor.Name];
						// The value is read through the field whose name matches the visible
						// column name.
						ExportRecordRow(index+1, colIdx, recordElement.ParentRecord.GetValue(fieldDescriptor));
						// Formatting
						CopyStyles(style, index+1, colIdx);
					}
				}
				else
				{
				    ProcessColumnSets(recordElement, table, style,
							tableDescriptor.ColumnSets.GetColumnSetDescriptor(
							visibleColumnDescriptor.Name), ref index, ref i);
				}
			}

			Record rec  = Element.GetRecord((Element) recordElement);

            int len = rec.NestedTables.Count;
            // Nested tables of the record are walked only when ExportNestedTable is true. It is
            // true by default.
            if (_exportNestedTable)
            {
                for (int i = 0; i < len; i++)
                {
                    // groupIdx is raised by one column for each nested table and restored
                    // afterwards, so nested rows are shifted one column to the right per nesting
                    // level. The shared row counter keeps nested rows directly below their parent
                    // record.
                    groupIdx = groupIdx + 1;
                    IterateElements(rec.NestedTables[i].ChildTable, ref index, ref groupIdx);
                    groupIdx = groupIdx - 1;
                }
            }
        }
        
        /// <summary>
        /// Hook for derived writers. It does nothing here.
        /// </summary>
        protected virtual void GroupCells()
        {
        }

        private void ProcessColumnSets(RecordRow recordElement,
			GridTable table,
			GridTableCellStyleInfo style,
			GridColumnSetDescriptor colSetDesc, ref int index, ref int colIdx)
		{
			// The style is looked up again for each span's field, so the style passed in is
			// overwritten.
			for(int c = 0; c < colSetDesc.ColumnSpans.Count; c++)
			{
				GridColumnSpanDescriptor csd = colSetDesc.ColumnSpans[c];
				FieldDescriptor fieldDescriptor = recordElement.ParentTable.TableDescriptor.Fields[csd.Name];
				style = table.GetTableCellStyle(
					Element.GetRecord(recordElement),
					fieldDescriptor);
				// Value insertion
				ExportRecordRow(style, index, colIdx, csd.Range, (object)recordElement.ParentRecord.GetValue(fieldDescriptor), c);
			}
		}
		
		private void ProcessSummaryRow(GridSummaryRow summaryRowElem, GridTable table, ref int index, ref int groupIdx)
		{
			GridTableDescriptor tableDescriptor = summaryRowElem.ParentTableDescriptor;
			GridSummaryRowDescriptor summaryRowDescriptor = summaryRowElem.SummaryRowDescriptor;
			index++;
			// Value insertion
			ExportRecordRow(index+1,	groupIdx, (string)summaryRowDescriptor.Title);
			// Summary column values
			for(int i = 0; i < summaryRowDescriptor.SummaryColumns.Count; i++)
			{
				GridSummaryColumnDescriptor summaryColumnDescriptor =
					summaryRowDescriptor.SummaryColumns[i];
				// Summary column values use their list position i, offset by groupIdx like the
				// record columns; the first one is added below the title in the title's cell.
				ExportRecordRow(
					index+1,
					groupIdx + i,
					(string) summaryColumnDescriptor.GetDisplayText(
						summaryRowElem.ParentGroup));
			}
		}
		
		/// <summary>
		/// Applies required styles
		/// </summary>
		/// <param name="style">Grid style</param>
		/// <param name="index">Index of the row</param>
		/// <param name="colIdx">Column index</param>
		protected abstract void CopyStyles(GridTableCellStyleInfo style, int index, int colIdx) ;
		
		/// <summary>
		/// Applies required styles
		/// </summary>
		/// <param name="styleInfo">Grid style</param>
		/// <param name="style">Grid Style Type</param>
		/// <param name="index">Index of the row</param>
		/// <param name="colIdx">Column index</param>
		protected abstract void CopyStyles(GridStyleInfo styleInfo, CellStyleInfoType style, int index, int colIdx);
		
		/// <summary>
		/// Exports grid data to the destination
		/// </summary>
		/// <param name="index">Row index</param>
		/// <param name="colIdx">Column index</param>
		/// <param name="value">The value of the grid cell</param>
		protected abstract void ExportRecordRow(int index, int colIdx, object value);
		
		/// <summary>
		/// Exports grid data to the destination
		/// </summary>
		/// <param name="index">Row index</param>
		/// <param name="colIdx">Column index</param>
		/// <param name="value">The value of the grid cell</param>
		protected abstract void ExportRecordRow(int index, int colIdx, string value);
		
		/// <summary>
		/// Exports grid data to the destination
		/// </summary>
		/// <param name="style">Grid style</param>
		/// <param name="index">Row index</param>
		/// <param name="colIdx">Column index</param>
		/// <param name="value">The value of the grid cell</param>
		/// <param name="gridRange">The range to grid.</param>
		/// <param name="i">column number</param>
		protected abstract void ExportRecordRow(GridTableCellStyleInfo style, int index, int colIdx,GridRangeInfo gridRange, object value, int i);

		/// <summary>
		/// Exports grid data to the destination
		/// </summary>
		/// <param name="style">Grid style</param>
		/// <param name="index">Row index</param>
		/// <param name="colIdx">Column index</param>
		/// <param name="value">The value of the grid cell</param>
		/// <param name="gridRange">The range to grid.</param>
		/// <param name="i">column number</param>
		protected abstract void ExportRecordRow(GridTableCellStyleInfo style, int index, int colIdx,GridRangeInfo gridRange, string value, int i);
		
		/// <summary>
		/// Merges the cells
		/// </summary>
		/// <param name="index">First row index</param>
		/// <param name="colIdx">First column index</param>
		/// <param name="lastindex">Last row index</param>
		/// <param name="lastColIdx">Last column index</param>
		protected abstract void MergeCells(int index, int colIdx, int lastindex, int lastColIdx);
	}
    #endregion
}
