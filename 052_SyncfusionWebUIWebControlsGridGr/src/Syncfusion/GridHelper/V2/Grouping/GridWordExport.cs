/*
 * Builds a Word document from a grouping grid and writes it to the current HTTP response as a .doc
 * attachment named FileName. Export first sizes a single Word table. For grids with relations it
 * walks the first nested table of every record to count rows and caption rows, and follows the
 * first record's chain of nested tables to find the widest depth plus column count. Otherwise it
 * uses record, rows-per-record or group counts plus five spare rows. The ExportRecordRow overloads
 * write text into that table, shift rows and columns by collected range offsets, merge spans
 * through MergeCells and then colour the same cell through CopyStyles, which formats the text
 * range the last write appended.
 */
using System;
using System.Web;
using System.Collections;

using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Web.UI.WebControls.Grid.Grouping;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.GridAutoFormats;

using Syncfusion.Grouping;

using Syncfusion.DocIO.DLS;

namespace Syncfusion.GridHelper.V2.Grouping
{
	/// <summary>
	/// Exports the data to Word
	/// </summary>
	public class GridWordExport : GridWordExportBase
	{
		#region Fields

		/// <summary>
		/// One entry per nesting level found by ColCount, holding that level's depth (1, 2, ...).
		/// It runs parallel to colCnt, and AddColCount adds the two lists index by index.
		/// </summary>
		ArrayList indent = new ArrayList();
		/// <summary>
		/// Column count per nesting level, added by ColCount in the same order as indent.
		/// </summary>
		ArrayList colCnt = new ArrayList();
		/// <summary>
		/// Per-level sums of indent and colCnt. AddColCount sorts it and takes the largest as the
		/// table width.
		/// </summary>
		ArrayList ccnt = new ArrayList();
		/// <summary>
		/// Left values of the ranges passed to the object form of the grouped ExportRecordRow,
		/// gathered until i is 0. Their maximum is then added to rmaxleft and the list is cleared.
		/// </summary>
		ArrayList rleft = new ArrayList();
		/// <summary>
		/// Same role as rleft for the string form of the grouped ExportRecordRow, feeding maxleft.
		/// </summary>
		ArrayList left = new ArrayList();

		/// <summary>
		/// Passed to document.Save as the name of the attachment.
		/// </summary>
		string _fileName;
		bool _isNested;
		/// <summary>
		/// Caption row count. RowCount adds one for each record it visits at any depth, and Export
		/// adds twice this count to the nested row estimate.
		/// </summary>
		int _captioncellcnt;
		/// <summary>
		/// Row count estimate; ResetCells is given one more than this.
		/// </summary>
		int _rowCnt;
		/// <summary>
		/// Column count of the table. MergeCells uses it both as the nested merge end and as the
		/// column where horizontal merges stop.
		/// </summary>
		int _colCnt;
		GridGroupingControl _gridContainer;

		/// <summary>
		/// Running total of nested records under top-level records. RowCount(GridTable) adds to it.
		/// </summary>
		int rowCount;
		/// <summary>
		/// Holds the last result of RowCount(ChildTable) called from the top level; each call
		/// replaces it rather than adding to it.
		/// </summary>
		int	chcnt;
		/// <summary>
		/// Running total of nested records below the first level, kept across every recursive
		/// RowCount(ChildTable) call in one export.
		/// </summary>
		int rowCountCh;
		/// <summary>
		/// Last result of a deeper RowCount(ChildTable) call, replaced on each call.
		/// </summary>
		int	chcntRow;
		/// <summary>
		/// Column count of the level ColCount visited most recently, copied into colCnt.
		/// </summary>
		int colCount;
		/// <summary>
		/// Depth counter that ColCount raises by one per level, so the first level gets 1.
		/// </summary>
		int groupIndent;
		/// <summary>
		/// Last sum AddColCount computed; ccnt keeps all of them.
		/// </summary>
		int addval;

		/// <summary>
		/// Section and table that Export creates. Every row and cell index in this class refers to
		/// this table.
		/// </summary>
		IWSection section;
		IWTable table;
		/// <summary>
		/// Text range from the most recent ExportRecordRow call. CopyStyles sets font and colour on
		/// it, so it must already be set when CopyStyles matches a style case.
		/// </summary>
		IWTextRange textRange;

		/// <summary>
		/// Column shift for the current row in the object form of the grouped ExportRecordRow. It
		/// is reset when colIdx is 0 and raised by the largest collected Left each time i is 0.
		/// </summary>
		int rmaxleft;
		/// <summary>
		/// Number of rows started at a row index above 4 in the object form of the grouped
		/// ExportRecordRow. Each such row pushes every later row down by one more.
		/// </summary>
		int j;
		/// <summary>
		/// Column shift for the string form of the grouped ExportRecordRow, kept the same way as
		/// rmaxleft.
		/// </summary>
		int maxleft;
		#endregion
		

		#region Constructor
		/// <summary>
		/// Intializes a new instance of <see cref="GridWordExport"/>
		/// </summary>
		/// <param name="GridContainer"></param>
		public GridWordExport(GridGroupingControl GridContainer, string fileName) : base(GridContainer)
		{
			// The file name is only stored here; Export hands it to document.Save.
			this._fileName = fileName;
			// The grid is kept here as well as in the base so Export can read its tables,
			// descriptors and relations through gridContainer.
			this._gridContainer = GridContainer;
		}
		#endregion		

		#region Properties
		/// <summary>
		/// Gets the name of the file
		/// </summary>
		public string FileName
		{
			get
			{
				return _fileName;
			}
		}

		/// <summary>
		/// Gets or Sets the IsNested
		/// </summary>
		internal bool IsNested
		{
			// Export sets this false at the start of every export and true only in the nested
			// branch; MergeCells reads it.
			get
			{
				return _isNested;
			}
			set
			{
				_isNested = value;
			}
		}

		/// <summary>
		/// Gets or Sets the CaptionCellCnt
		/// </summary>
		internal int CaptionCellCnt
		{
			// RowCount adds one per record visited, including records of nested child tables.
			get
			{
				return _captioncellcnt;
			}
			set
			{
				_captioncellcnt = value;
			}
		}

		/// <summary>
		/// Gets or Sets the RowCount
		/// </summary>
		internal int RCount
		{
			// Export passes RCount+1 to ResetCells as the row count.
			get
			{
				return _rowCnt;
			}
			set
			{
				_rowCnt = value;
			}
		}

		/// <summary>
		/// Gets or Sets the ColCount
		/// </summary>
		internal int CCount
		{
			// Column count of the table; MergeCells stops horizontal merges before this index.
			get
			{
				return _colCnt;
			}
			set
			{
				_colCnt = value;
			}
		}

		/// <summary>
		/// Gets the details of Grid
		/// </summary>
		public GridGroupingControl gridContainer
		{
			get
			{
				return this._gridContainer;
			}
		}
		#endregion

		#region Export
		/// <summary>
		/// Exports the Data into Word
		/// </summary>
		public override void Export()
		{
			//New word document
			this.IsNested = false;
			// IsNested, CaptionCellCnt and the running counts, shifts and lists are reset here because
			// RowCount, ColCount and ExportRecordRow add onto them rather than assigning them.
			this.CaptionCellCnt = 0;
			rowCount = chcnt = rowCountCh = chcntRow = groupIndent = j = rmaxleft = maxleft = 0;
			indent.Clear(); colCnt.Clear(); ccnt.Clear(); rleft.Clear(); left.Clear();
			// A new document is created on each call, and the section and table fields are
			// replaced with the new ones.
			IWordDocument document = new WordDocument();
			section = document.AddSection();
			// All output goes into this one table. Its size is set by ResetCells only after the
			// counts below are known.
			table = section.Body.AddTable();

			//Record Count 
			int rCnt = this.gridContainer.Table.Records.Count;

			//Group Count
 			int gCnt = this.gridContainer.TableDescriptor.GroupedColumns.Count;

			//Top level row count
			int cCount = this.gridContainer.TopLevelTable.Rows.Count;

			// RCount and CCount start from zero here. In the nested branch RowCount adds column
			// counts on top of CCount, and AddColCount's result replaces it afterwards.
			this.RCount = 0;
			this.CCount = 0;

			//Nested Table
			int tballcnt = this.gridContainer.TableDescriptor.Relations.Count;
			
			int columncount = this.gridContainer.TableDescriptor.Columns.Count;
			this.CCount = columncount;

			GridTable gtbl = this.gridContainer.Table;

			// Any relation marks the grid as nested once the top table holds records. MergeCells then
			// stretches every horizontal merge to the last table column.
			if(tballcnt > 0 && rCnt > 0)
			{
				this.IsNested = true;
				if(gCnt > 0)
				{
					// RowCount must run before the next line, because it raises CaptionCellCnt,
					// which the estimate reads.
					RCount = RowCount(gtbl);

					// The estimate is nested rows, plus two rows per caption, plus one row per top
					// record, plus one per record per grouped column, plus five spare rows. For
					// example, 3 top records with 2 child records each and 1 grouped column give 6
					// + 3*2 + 3 + 3 + 5 = 23.
					RCount = RCount + this.CaptionCellCnt*2 + rCnt + rCnt*gCnt + 5;
					
					// ColCount walks the chain of nested tables under the first record and fills
					// indent and colCnt. It expects the first record to own at least one nested
					// table.
					ColCount(gtbl);

					// The width is the largest level depth plus that level's column count. For
					// example, levels (1, 4) and (2, 6) give max(5, 8) = 8.
					int cnt = AddColCount();

					this.CCount = cnt;
				}
				else
				{
					RCount = RowCount(gtbl);

					// Same estimate without the grouped-column term. The example above without
					// grouping gives 6 + 6 + 3 + 5 = 20.
					RCount = RCount + this.CaptionCellCnt*2 + rCnt + 5;
					
					ColCount(gtbl);

					int cnt = AddColCount();

					this.CCount = cnt;
				}

			}
			else
			{
				//RowsPerRecord
				if(this.gridContainer.TableDescriptor.RowsPerRecord > 1)
				{
					// Each record takes RowsPerRecord rows, plus five spare rows. For example, 10
					// records at 2 rows each give 25.
					this.RCount = rCnt * 
						this.gridContainer.TableDescriptor.RowsPerRecord + 5;

					GridColumnDescriptor[,] gcol = 
						this.gridContainer.TableDescriptor.RecordRowColumns;
					// GetUpperBound(1) + 1 is the size of the array's second dimension, so an
					// array of 2 by 4 descriptors gives 4 columns.
					this.CCount = gcol.GetUpperBound(1) + 1;

				}
				else
				{
					// With grouping but without relations or multiple rows per record, the
					// estimate counts caption rows per grouped column.
					if(gCnt > 0)
					{
						// For a flat grid with grouping there is one row per record, one caption row
						// at most per record per grouped column, plus 5 spare rows. For example, 10
						// records and 2 grouped columns give 35 rows.
						this.RCount = rCnt * (gCnt + 1) + 5;
						this.CCount = columncount;
					}
					else
					{
						// One row per record plus five spare rows, so 10 records give 15.
						this.RCount = rCnt + 5;
						this.CCount = columncount;
					}
				}
			}
			
			// ResetCells creates RCount+1 rows and CCount columns. Every row and column index
			// written afterwards must stay inside these bounds, so the estimates above set the
			// limits for all writes made during base.Export and for the document saved after it.
			table.ResetCells(RCount+1,CCount);

			//base.Export
			base.Export ();

			//Saves the document in the specified format
			document.Save(FileName, FormatType.Doc, HttpContext.Current.Response, HttpContentDisposition.Attachment);
			
		}
		#endregion


		#region RowCount and ColCount

		// Find the RowCount for existing Nested Tables
		protected int RowCount(GridTable gd)
		{
			// Walks every top-level record of the grid table.
			int uprSize = gd.Records.Count;

			for(int k=0 ; k<uprSize ; k++)
			{
				
				// One caption row is counted for each record visited.
				CaptionCellCnt += 1;

				// Only the first nested table of each record is read, so every record must have at
				// least one.
				NestedTable nt = gd.Records[k].NestedTables[0];
				
				// Adds the parent descriptor's column count to CCount. In Export the nested branch
				// replaces CCount with AddColCount's result after this runs.
				this.CCount += ((GridNestedTable)nt).ChildTable.ParentTableDescriptor.Columns.Count;
								
				ChildTable childTable= nt.ChildTable;
				
				// rowCount and chcnt are fields, which Export resets before each export.
				rowCount += nt.Records.Count;

				// Deeper levels are counted only when the child table's first record has nested
				// tables. The recursion result replaces chcnt rather than adding to it.
				if(childTable.Records.Count > 0 && childTable.Records[0].NestedTables.Count > 0)
					chcnt = RowCount(childTable);			

			}

			// Example: 3 records with 2 nested records each and no deeper level give rowCount 6,
			// chcnt 0 and a result of 6, with CaptionCellCnt raised to 3.
			return rowCount + chcnt;
		}
		// Find the RowCount for existing Nested Tables
		protected int RowCount(ChildTable gd)
		{
			// Same walk as the GridTable overload, one level down. It accumulates into rowCountCh
			// and chcntRow and leaves CCount alone.
			int uprSize = gd.Records.Count;

			for(int k=0 ; k<uprSize ; k++)
			{
				
				// Child records count as caption rows too, so CaptionCellCnt covers every level.
				CaptionCellCnt += 1;

				NestedTable nt = gd.Records[k].NestedTables[0];

				ChildTable childTable= nt.ChildTable;
				
				// rowCountCh is a field, so it keeps growing across every recursive call in one
				// export.
				rowCountCh += nt.Records.Count;

				// Recursion replaces chcntRow with the deeper level's total.
				if(childTable.Records.Count > 0 && childTable.Records[0].NestedTables.Count > 0)
					chcntRow = RowCount(childTable);			

			}

			// The caller receives the accumulated child rows plus the last deeper result.
			return rowCountCh + chcntRow;
		}

		// Find the ColumnCount for existing Nested Tables
		protected void ColCount(GridTable gd)
		{
			
			
			int uprSize = gd.Records.Count;

			// Only the first record's first nested table is followed. Export calls this only when
			// the top table has records, and that record must own a nested table.
			NestedTable nt = gd.Records[0].NestedTables[0];

			ChildTable childTable = nt.ChildTable;
			
			//For Indent size
			groupIndent++;
			// indent gets the depth of this level: 1 on the first call, 2 on the next, and so on.
			indent.Add(groupIndent);

			//For Column size
			colCount = ((GridTableDescriptor)((Element)((GridChildTable)childTable).ParentTable).ParentTableDescriptor).Columns.Count;
			
			// colCnt stays parallel to indent, with one entry per level.
			colCnt.Add(colCount);
	 
			// Descends while the child table's first record has nested tables, so the chain ends
			// at the first level whose first record has none.
			if(childTable.Records.Count > 0 && childTable.Records[0].NestedTables.Count > 0)
				ColCount(childTable);
			

		}

		// Find the ColumnCount for existing Nested Tables
		protected void ColCount(ChildTable gd)
		{
			
			
			// Same as the GridTable overload for deeper levels; groupIndent keeps counting from
			// where the caller left it.
			int uprSize = gd.Records.Count;

			NestedTable nt = gd.Records[0].NestedTables[0];

			ChildTable childTable = nt.ChildTable;
						
			//For Indent size
			groupIndent++;
			// Depth here is one more than the caller's level, because groupIndent is a shared
			// field.
			indent.Add(groupIndent);

			//For Column size
			colCount = ((GridTableDescriptor)((Element)((GridChildTable)childTable).ParentTable).ParentTableDescriptor).Columns.Count;
			colCnt.Add(colCount);
			// Later records at this level are not inspected; only the first record decides whether
			// the walk goes deeper.
			if(childTable.Records.Count > 0 && childTable.Records[0].NestedTables.Count > 0)
				ColCount(childTable);
			

		}

		/// <summary>
		/// Returns the widest level: for each index, depth plus column count, then the largest of
		/// these. With indent [1, 2] and colCnt [6, 3] the sums are 7 and 5, so 7 is returned.
		/// </summary>
		protected int AddColCount()
		{
			
			// indent and colCnt must have equal length. ColCount always adds to both together.
			for(int col=0 ; col < indent.Count ; col++)
			{
				addval = Convert.ToInt32(indent[col])+Convert.ToInt32(colCnt[col]);
				ccnt.Add(addval);
			}

			// Sorting ascending puts the maximum last. ccnt is cleared in Export, so earlier
			// exports do not add to it.
			ccnt.Sort();
			// An empty ccnt would make the index -1 and throw. Export calls this only after
			// ColCount has added at least one level.
			int ccount = Convert.ToInt32(ccnt[(ccnt.Count-1)]);

			return ccount;
		}
		#endregion
		

		#region Copy Style
		/// <summary>
		/// Copy Style for Nested Cell
		/// </summary>
		/// <param name="style"></param>
		/// <param name="rowIdx"></param>
		/// <param name="colIdx"></param>
		protected override void CopyStyles(GridTableCellStyleInfo style, int rowIdx, int colIdx)
		{
			// Without autoformat nothing is styled. Otherwise the Autoformat name picks a colour
			// set; names are matched exactly and case-sensitively, and an unmatched name leaves
			// the cell as written.
			if(UseAutoformat)
			{
				switch(this.Autoformat)
				{
					case "Office 2003 Blue":
						// Record, alternate record and header-type cells get the set's background
						// on the Word cell. Other cell types are left unchanged in every set.
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Blue.RecordFieldCell;
								// The font change goes to textRange, the text appended most
								// recently. It styles the right cell only when called straight
								// after the text for rowIdx and colIdx was written.
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Blue.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							// Top-left header, column header and empty cells share the header
							// colour.
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Blue.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

					case "Office 2003 Olive":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Olive.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Olive.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Olive.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;
					
					case "Office 2003 Silver":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Silver.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Silver.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Silver.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

					// Each remaining set repeats the same three cases with its own colour class
					// and the same Tahoma 8 black text.
					case "Office 2007 Blue":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Blue.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Blue.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Blue.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;


					case "Office 2007 Silver":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Silver.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Silver.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Silver.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;



					case "Office 2007 Black":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Black.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Black.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Black.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

					case "Monochrome":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Monochrome.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Monochrome.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Monochrome.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

					case "Vista":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Vista.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Vista.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Vista.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

					case "Orange":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Orange.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Orange.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Orange.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

					case "Green":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Green.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Green.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Green.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

					case "Sandy Brown":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=SandyBrown.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=SandyBrown.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=SandyBrown.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

					case "Dark Yellow Green":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=DarkYellowGreen.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=DarkYellowGreen.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=DarkYellowGreen.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

					case "Navy Blue":
						switch(style.TableCellIdentity.TableCellType)
						{
							case GridTableCellType.RecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=NavyBlue.RecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.AlternateRecordFieldCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=NavyBlue.AlternateRecordFieldCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							case GridTableCellType.TopLeftHeaderCell:
							case GridTableCellType.ColumnHeaderCell:
							case GridTableCellType.EmptyCell:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=NavyBlue.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
							
						}
						break;

				}
			
			}
			
		}

		/// <summary>
		/// Copy Style for Grouping
		/// </summary>
		/// <param name="styleInfo"></param>
		/// <param name="style"></param>
		/// <param name="rowIdx"></param>
		/// <param name="colIdx"></param>
		protected override void CopyStyles(GridStyleInfo styleInfo, CellStyleInfoType style, int rowIdx, int colIdx)
		{
			// Styles group rows by the CellStyleInfoType passed in, not by the cell's own type.
			// Only CaptionRow and SummaryRow are handled, and styleInfo is not read.
			if(UseAutoformat)
			{
				switch(this.Autoformat)
				{
					case "Office 2003 Blue":
						switch(style)
						{
							// Caption rows take the set's group caption colour and bold text.
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Blue.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							// Only this set uses SummaryRowCell for summary rows; every other set
							// below uses its ColumnHeaderCell colour instead.
							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Blue.SummaryRowCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;		
					
						}
						break;
					case "Office 2003 Olive":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Olive.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Olive.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;		
					
						}
						break;

					case "Office 2003 Silver":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Silver.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2003Silver.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;		
					
						}
						break;

					case "Office 2007 Blue":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Blue.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								// Office 2007 Blue is the only set with white text, for both
								// caption and summary rows.
								textRange.CharacterFormat.TextColor = System.Drawing.Color.White;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Blue.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.White;
								break;

					
						}
						break;

					case "Office 2007 Black":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Black.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Black.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
					
						}
						break;

					case "Office 2007 Silver":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Silver.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Office2007Silver.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
					
						}
						break;

					case "Vista":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Vista.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Vista.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
					
						}
						break;

					case "Monochrome":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Monochrome.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Monochrome.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
					
						}
						break;

					case "Orange":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Orange.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Orange.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
					
						}
						break;

					case "Green":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Green.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=Green.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
					
						}
						break;

					case "Sandy Brown":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=SandyBrown.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=SandyBrown.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
					
						}
						break;

					case "Dark Yellow Green":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=DarkYellowGreen.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=DarkYellowGreen.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
					
						}
						break;

					case "Navy Blue":
						switch(style)
						{
							case CellStyleInfoType.CaptionRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=NavyBlue.GroupCaptionCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								textRange.CharacterFormat.Bold = true;
								break;

							case CellStyleInfoType.SummaryRow:
								table.Rows[rowIdx].Cells[colIdx].CellFormat.BackColor=NavyBlue.ColumnHeaderCell;
								textRange.CharacterFormat.FontName = "Tahoma";
								textRange.CharacterFormat.FontSize = 8;
								textRange.CharacterFormat.TextColor = System.Drawing.Color.Black;
								break;
					
						}
						break;

				}
			}

		}
		#endregion

		#region Export Row Details
		/// <summary>
		/// Export the RowDetails for Nested cell
		/// </summary>
		/// <param name="rowIdx"></param>
		/// <param name="colIdx"></param>
		/// <param name="value"></param>
		protected override void ExportRecordRow(int rowIdx, int colIdx, object value)
		{
			
			// Writes at the given row and column with no offset. The cell must exist in the table
			// that ResetCells sized.
			WTableRow rows = table.Rows[rowIdx];
			
			IWParagraph p = rows.Cells[colIdx].AddParagraph();
			// value.ToString() needs a non-null value. textRange keeps this range so a following
			// CopyStyles call formats it.
			textRange = p.AppendText(value.ToString());

		}

		/// <summary>
		/// Export the RowDetails for Nested cell
		/// </summary>
		/// <param name="rowIdx"></param>
		/// <param name="colIdx"></param>
		/// <param name="value"></param>
		protected override void ExportRecordRow(int rowIdx, int colIdx, string value)
		{
			
			// String form of the overload above; the value is appended unchanged.
			WTableRow rows = table.Rows[rowIdx];
			
			IWParagraph p = rows.Cells[colIdx].AddParagraph();
			// textRange is replaced here as well, so CopyStyles always acts on the text written
			// last.
			textRange = p.AppendText(value);

		}
		/// <summary>
		/// Export the RowDetails for Grouping
		/// </summary>
		/// <param name="style"></param>
		/// <param name="rowIdx"></param>
		/// <param name="colIdx"></param>
		/// <param name="gridRange"></param>
		/// <param name="value"></param>
		protected override void ExportRecordRow(GridTableCellStyleInfo style, int rowIdx, int colIdx, GridRangeInfo gridRange, object value,int i)
		 {
				
			// A column index of 0 starts a new row. The column shift is cleared, and from row
			// index 5 onward the row shift j grows by one.
			if(colIdx == 0)
			{
				this.rmaxleft = 0;
				
				if(rowIdx>4)
				{

					j++;
 				}
			}
			// Only row indexes above 4 are moved down by the shift so far; rows 0 to 4 keep their
			// place.
			if(rowIdx>4)
			
			{
				rowIdx = rowIdx+j; 
			}


			// The Left of every range is collected. When i is 0, the largest collected Left is
			// added to the column shift and the list starts over.
			rleft.Add(gridRange.Left);

			if(i==0)
			{
				rleft.Sort();
				this.rmaxleft+=	Convert.ToInt32(rleft[rleft.Count-1]);
				rleft.Clear();
			}

			// Two rows are added on top. Tracing from j at 0: row 5 at column 0 becomes 5+1+2 = 8,
			// the next row 6 at column 0 becomes 6+2+2 = 10, and row 3 becomes 3+2 = 5.
			rowIdx=rowIdx+2;

			// The range's Top offsets the target row, and its Left offsets the target column.
			int newidx = rowIdx + gridRange.Top;
			int newcolIdx = colIdx + gridRange.Left; 
			
			// Example: colIdx 0, Left 1, Right 3 and a shift of 1 give start column 0+1+1 = 2 and
			// merge end column 1+3 = 4.
			newcolIdx = newcolIdx + this.rmaxleft; 
			// colIdx gets the shift but not Left; the merge end adds Right to it.
			colIdx=colIdx+this.rmaxleft; 

			WTableRow rows = table.Rows[newidx];
			
			// The start cell must lie within the CCount columns made by ResetCells.
			IWParagraph p = rows.Cells[newcolIdx].AddParagraph();
			textRange = p.AppendText(value.ToString());

			// The end row is the shifted rowIdx plus Bottom. In nested mode MergeCells ignores the
			// end column passed here and uses CCount.
			this.MergeCells(newidx, newcolIdx, rowIdx + gridRange.Bottom, 
				colIdx + gridRange.Right);

			// Styling comes after AppendText, so CopyStyles formats this value through textRange.
			this.CopyStyles(style, newidx, newcolIdx);
		}

		/// <summary>
		/// Export the RowDetails for Grouping
		/// </summary>
		/// <param name="style"></param>
		/// <param name="rowIdx"></param>
		/// <param name="colIdx"></param>
		/// <param name="gridRange"></param>
		/// <param name="value"></param>
		protected override void ExportRecordRow(GridTableCellStyleInfo style, int rowIdx, int colIdx, GridRangeInfo gridRange, string value, int i)
		{
			
			// As in the overload above, a column index of 0 starts a new row and clears its shift.
			// Each time i reaches 0, the largest collected Left adds to the row's shift.
			if(colIdx == 0)
				this.maxleft = 0;
			// Unlike the object form, rows are not shifted by j; they move down by one only.
			left.Add(gridRange.Left);

			if(i==0)
			{
				left.Sort();
				this.maxleft+=	Convert.ToInt32(left[left.Count-1]);
				left.Clear();
			}
			// Example: row 3 with Top 0 goes to row 4. With Left 2 at column 1 and a shift of 2,
			// the start column is 1+2+2 = 5.
			rowIdx += 1;
			int newidx = rowIdx + gridRange.Top;
			int newcolIdx = colIdx + gridRange.Left; 
			
			newcolIdx = newcolIdx + this.maxleft; 
			// colIdx gets the shift but not Left; the merge end adds Right to it.
			colIdx = colIdx + this.maxleft; 

			WTableRow rows = table.Rows[newidx];
			
			IWParagraph p = rows.Cells[newcolIdx].AddParagraph();
			// textRange now points at this value for the CopyStyles call below.
			textRange = p.AppendText(value);

			// The end row is rowIdx after the single-row step plus Bottom.
			this.MergeCells(newidx, newcolIdx, rowIdx + gridRange.Bottom, 
				colIdx + gridRange.Right);

			this.CopyStyles(style, newidx, newcolIdx);
		}
		#endregion

		#region MergeCells
		/// <summary>
		/// Merges the rows
		/// </summary>
		/// <param name="rowIdx"></param>
		/// <param name="colIdx"></param>
		/// <param name="lastRowIdx"></param>
		/// <param name="lastColIdx"></param>
		protected override void MergeCells(int rowIdx, int colIdx, int lastRowIdx, int lastColIdx)
		{
			// Nested exports stretch every horizontal span through to the last column.
			if(IsNested)
			{
				lastColIdx = CCount;
			}

			// Only single-row or single-column spans are merged. A range covering several rows and
			// columns, or a single cell, matches neither branch and is left as is.
			if(lastColIdx > colIdx && rowIdx == lastRowIdx)
			{
				table.Rows[rowIdx].Cells[colIdx].CellFormat.HorizontalMerge = CellMerge.Start;
				// Example: row 3, columns 1 to 3, CCount 5, not nested: column 1 starts and
				// columns 2 and 3 continue. When nested, the end becomes 5, so columns 2, 3 and 4
				// continue and the loop stops at 5.
				for(int col = colIdx + 1; col <= lastColIdx; col++)
				{
					// Column CCount is past the last cell that ResetCells made, so the loop stops
					// there.
					if(col == this.CCount)
						break;

					table.Rows[rowIdx].Cells[col].CellFormat.HorizontalMerge = CellMerge.Continue;
						
				}
			}
			else if(lastRowIdx > rowIdx && colIdx == lastColIdx)
			{
				// Rows are not bounds-checked here, so lastRowIdx must be at most RCount, the last
				// row ResetCells made.
				table.Rows[rowIdx].Cells[colIdx].CellFormat.VerticalMerge = CellMerge.Start;
				for(int row = rowIdx + 1; row <= lastRowIdx; row++)
				{
					
					// Every row after the first continues the vertical merge in the same column.
					table.Rows[row].Cells[colIdx].CellFormat.VerticalMerge = CellMerge.Continue;
					

				}
			}
		}

		#endregion
	}
}
