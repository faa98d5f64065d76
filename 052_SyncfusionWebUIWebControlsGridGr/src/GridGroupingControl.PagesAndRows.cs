/*
 * Builds the server-side web table rows for one page of the grid and splits a child table's
 * display elements into pages. ParseGroupsAndCreatePages walks DisplayElements group by group,
 * recursing into subgroups, and feeds records, captions and trailing rows into a
 * PageInfoCollection. RenderVisiblePage takes one resulting PageInfo, emits its repeated group
 * headers and the rows from TopRow to BottomRow through CreateRowFromDisplayElement, which sizes
 * each row by element kind and fills its cells in FillTableRowFromRowElement. Rendering writes
 * shared control state (visibleSelectedRows, CurrentRow, CellTypesCollection, cellindex, Scripter
 * registrations) and, for nested tables, temporarily swaps FilteredChildTable. The group drop area
 * with its optional search box, plus paging and selection checks, are built here too.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Drawing.Design;
using System.Xml.Serialization;
using System.Security.Permissions;
using Syncfusion.Grouping;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Web.UI.WebControls.Grid.Grouping;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
using Syncfusion.Windows.Forms.Grid;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	public partial class GridGroupingControl
		:
            CallbackDataBoundControl,
			Syncfusion.Web.UI.WebControls.Shared.Common.IAutoFormat,
			IPagingContainer,
			IPageableItemContainer,
			IImagePropertiesOwner,
			IPropertiesCollectionOwner,
			IOptionsOwner,
			IPostBackEventHandler,
			ICustomTypeDescriptor,
			Syncfusion.Grouping.ITableEventsTarget,
            IScriptProviderService
	{
		private void RenderVisiblePage(System.Web.UI.WebControls.Table table, GridTable gTable, ChildTable cTable, PageInfo pi, GridPageInfo gpi, bool currentRecordFound)
		{
			int i = -1;

            // initialize this as null here. OnRowDataBound will be used to populate the collection
            this.CellTypesCollection = null;

			// The page's group headers come first and use their own index in DisplayElements
			// rather than a page position, so style lookups match that element; they take no part
			// in the current-record search or inline form below.
			foreach ( Element rowElem in pi.GroupHeaders )
			{
				TableRow row4 = CreateRowFromDisplayElement( rowElem, cTable.DisplayElements.IndexOf( rowElem ), gTable, table );

				table.Rows.Add( row4 );
				
				// Each row is added to the table before DataBind, and OnRowDataBound is raised
				// only after binding; header rows and body rows follow the same order.
				row4.DataBind(); 

				RowDataBoundEventArgs rowDataBoundEventArgs = new RowDataBoundEventArgs( row4, rowElem );
				OnRowDataBound( rowDataBoundEventArgs);

			}

			if ( !currentRecordFound && this.IsNestedTablesAvailable() )
				currentRecordFound = true; // Nested tables do not get painted as other rows anyway so update to not mess up inline form painting stuff

			// Both bounds are inclusive: TopRow 20 and BottomRow 29 render ten display elements.
			for ( i = pi.TopRow; i <= pi.BottomRow; i++ )
			{
				Element rowElem = cTable.DisplayElements[i];

				if ( !currentRecordFound && rowElem.Kind == DisplayElementKind.Record ) 
				{
					currentRecordFound = true; // this means, we have found the current record in the page no need to look for it in other pages
					// This runs before the row is created, so whatever it sets is already in place
					// when CreateRowFromDisplayElement compares the element with the current
					// element.
					this.SetCurrentElement( rowElem );
				}

				TableRow row4 = CreateRowFromDisplayElement( rowElem, i, gTable, table );
			
				table.Rows.Add( row4 );

				row4.DataBind(); 

				RowDataBoundEventArgs rowDataBoundEventArgs = new RowDataBoundEventArgs( row4, rowElem );
				OnRowDataBound( rowDataBoundEventArgs);

				// RenderInlineForm is called after every non-nested row whose ParentRecord is the
				// current record, so the form is placed directly beneath that record's rows.
				if (IsEditing && this.IsInlineFormEditMode()
					&& rowElem.Kind != DisplayElementKind.NestedTable 
                    && rowElem.ParentRecord == CurrentTable.CurrentRecord)				
				{

					RenderInlineForm(table, row4);

				}

			} // for

            // When the page did not reach its end and row height is not maintained, a positive
            // pixel height is moved into a MaxHeight attribute and the fixed height is cleared;
            // for example, a height of 300px becomes MaxHeight "300" with an empty Height.
            if (!pi.EndOfPageReached && tableScroller != null && !this.MaintainRowHeight)
            {
               if (tableScroller.Height.Type == UnitType.Pixel && tableScroller.Height.Value > 0)
                    ((WebControl)tableScroller).Attributes["MaxHeight"] = ((int)tableScroller.Height.Value).ToString();
                tableScroller.Height = Unit.Empty;
            }

		} // method

		#region Page Handling

		/// <summary>
		/// Paging counts as on only when both values are positive; a CurrentPage of 0 or a PageSize
		/// of 0 means scroll mode, which MovePreviousPage and MoveNextPage leave untouched.
		/// </summary>
		internal bool IsPagingOn(int curPage, int pageSize)
		{
			return curPage > 0 && pageSize > 0; // default 10 
		}

		internal bool IsPagingOn()
		{
			return IsPagingOn(this.CurrentPage, this.PageSize);
		}

		#endregion Page Handling

		#region Selection Handling
		/// <summary>
		/// Any list-box selection mode other than None enables selection.
		/// </summary>
		internal bool IsSelectionOn()
		{
			return this.TableOptions.ListBoxSelectionMode != Shared.SelectionMode.None;

		}

		/// <summary>
		/// Only the two multi-selection modes count; a single-selection mode returns false.
		/// </summary>
		internal bool IsMultiSelectOn()
		{
			return this.TableOptions.ListBoxSelectionMode == Shared.SelectionMode.MultiExtended ||
				this.TableOptions.ListBoxSelectionMode == Shared.SelectionMode.MultiSimple;
		}
		#endregion Selection Handling

		/// <summary>
		/// Counts the units a group contributes to page splitting. With a pass-through grouping
		/// result the group's own child count is used as is; otherwise only subgroups holding at
		/// least one filtered record are counted, so subgroups with 5, 0 and 2 filtered records
		/// give 2.
		/// </summary>
		private int GetFilteredGroupsCount( Group group )
		{
			int count = 0;

			if ( group.ParentTable.PassThroughGroupingResult != null )			
				count = group.GetChildCount();
			else
			{
				foreach ( Group group2 in group.Groups )
				{
					if ( group2.GetFilteredRecordCount() > 0 )
						count++;
				}
			}

			return count;
		}


		// expects curDisplayElementIndex to be current group header !
		private void ParseGroupsAndCreatePages(ChildTable cTable, Group group, ref int curDisplayElementIndex, PageInfoCollection pic)
		{
			// The element at the index is treated as this group's header only if its ParentGroup
			// is this group; otherwise the group is entered without a header element and
			// BeginGroup gets null and -1.
			Element de = cTable.DisplayElements[curDisplayElementIndex];
			Group group2 = de.ParentGroup;
			if (group2 != group)			
				de = null;		

			// For an expanded group, its content is walked element by element. A collapsed group,
			// in the else branch, contributes only its header plus the trailing elements that
			// follow it.
			if (group.IsExpanded)
			{
				if (de != null)
					pic.BeginGroup(group, de, curDisplayElementIndex);
				else
					pic.BeginGroup(group, null, -1);

				// Once enough pages exist, the group's content is skipped, but EndGroup below
				// still closes the group that was opened.
				if (!pic.HasGeneratedEnoughPages())
				{
					int count = 0;

					// This is true whenever the group has any subgroups, whatever their expanded
					// state; it chooses whether units are subgroups or records.
					bool hasExpandedSubGroups = (group.Groups.Count > 0);
					bool hasAddNewRecord = false;
					// An add-new record counts as an extra unit only when its section is visible
					// within this group.
					Record currentRec = group.FindAddNewRecord();

					if ( currentRec != null )
						hasAddNewRecord = group.IsChildVisible(currentRec.ParentSection);

                    bool hasFilterBar = false;

                    // If the group has several FilterBarSection entries, the last one visited
                    // decides the flag.
                    foreach (Section section in group.Sections)
                    {
                        if (section is FilterBarSection)
                        {
                            hasFilterBar = group.IsChildVisible(section);
                        }
                    }

                    // count is the number of units the loop must consume. For example, 4 filtered
                    // records, a visible add-new row and no filter bar give 5.
                    if (hasExpandedSubGroups)
                        count = this.GetFilteredGroupsCount(group) 
                            + (hasAddNewRecord ? 1 : 0) + (hasFilterBar ? 1 : 0);
                    else
                        count = group.FilteredRecords.Count
                            + (hasAddNewRecord ? 1 : 0) + (hasFilterBar ? 1 : 0);
                        

					// For a caption header, the index skips past all of the parent's caption rows.
					// For other header kinds captionRowCount stays 0 and the index is not moved.
					if (de != null)
					{
						int captionRowCount = 0;
						if (de is GridCaptionRow)
						{
							captionRowCount += ((GridCaptionRow)de).ParentElement.CaptionRows.Count;
						}

                        // For an empty group, the index is left on the last caption row because
                        // the caller's loop increments it next: index 10 with 2 caption rows
                        // becomes 11, and the caller then moves on to 12.
                        if (count == 0)
                        {
                            curDisplayElementIndex = curDisplayElementIndex + (captionRowCount - 1);
                            pic.EndGroup(group);
                            return;
                        }
                        else
                        {
                            curDisplayElementIndex = curDisplayElementIndex + captionRowCount;
                        }
					}

					// i advances only for counted units (records, subgroups and a counted filter
					// bar), while previews, footers and other rows are placed in the default
					// branch without advancing it.
					for (int i = 0; i < count; )
					{
						Element de2 = cTable.DisplayElements[curDisplayElementIndex];

						switch(de2.Kind)
						{
                            // A record spans RowsPerRecord consecutive display elements. With 3
                            // rows starting at index 40, rows 40 and 41 go through AddElement, and
                            // row 42 goes through AddRecord and counts once; the loop's increment
                            // then moves to 43.
                            case DisplayElementKind.Record:
						    case DisplayElementKind.AddNewRecord:
							{
                                for (int rowsperrecord = 0; rowsperrecord < TableDescriptor.RowsPerRecord - 1; rowsperrecord++)
                                {
                                    pic.AddElement(de2, curDisplayElementIndex, false, false);

                                    // we'll place the remaining consecutive rows belonging to this record
                                    // consecutively one by one thereby suppressing per-row headers
                                    ++curDisplayElementIndex;
                                    de2 = cTable.DisplayElements[curDisplayElementIndex];
                                }

                                // place the last row and ensure the per-record headers are rendered
                                // as usual
                                pic.AddRecord(de2, curDisplayElementIndex);
                                ++i;
							}break;

							// A caption starts a nested subgroup. The recursive call consumes the
							// whole subgroup and leaves the index on its last element, so the
							// increment below lands just after it.
							case DisplayElementKind.Caption:
							{
								ParseGroupsAndCreatePages(cTable, de2.ParentGroup, ref curDisplayElementIndex, pic);

								// subGroups count as 1 !
								i++;
							}break;

							// When the current page is already full, following non-record rows are
							// attached to it as trailing elements rather than starting a new page.
							// The decrement undoes the extra step that the increment below would
							// add.
							default:
							{
								// add caption rows, group preview, summary, footers when page is empty in the view

								if (pic.IsCurrentPageFilled())
								{	
									AddTrailingElements(cTable, ref curDisplayElementIndex, pic);
									curDisplayElementIndex--; // AddTrailingElements overflows our iteration by 1 (for loop will increment curDisplayElementIndex too)
								}
								else
								{
                                    // we want to suppress captions if we're rendering a group whose columns
                                    // are being split over multiple lines
                                    for (int rowsperrecord = 0; rowsperrecord < TableDescriptor.RowsPerRecord - 1; rowsperrecord++)
                                    {
                                        pic.AddElement(de2, curDisplayElementIndex, false, false);

                                        // we'll place the remaining consecutive rows belonging to this record
                                        // consecutively one by one thereby suppressing per-row headers
                                        ++curDisplayElementIndex;
                                        de2 = cTable.DisplayElements[curDisplayElementIndex];
                                    }

                                    // place the last row and ensure the per-record and per-caption headers are rendered
                                    // as usual
                                    pic.AddElement(de2, curDisplayElementIndex, false, true);
                                    // A filter bar advances i only when it was included in count,
                                    // which keeps count and the loop in step.
                                    if (de2.Kind == DisplayElementKind.FilterBar)
                                    {
                                        if (hasFilterBar)
                                            i++;
                                    }
								}
                            }break;

						} // switch

                        // The loop ends when count units have been consumed, enough pages have
                        // been generated, or the end of DisplayElements is reached.
                        curDisplayElementIndex++;

						if (pic.HasGeneratedEnoughPages())
						{
							break;
						}

						if (curDisplayElementIndex == cTable.DisplayElements.Count)
							break;

					} // for

					// Footers, summaries and similar rows that close the group are collected here.
					// The decrement leaves the index on the last consumed element for the caller's
					// increment, and it is skipped when count is 0.
					AddTrailingElements(cTable, ref curDisplayElementIndex, pic); // AddTrailingElements leaves curDisplayElementIndex at y+1

                    if (count > 0)
					    curDisplayElementIndex--; 
				}

				pic.EndGroup(group);
			} // if 
			else
			{
				// A collapsed group adds only its header element, then its trailing elements. The
				// decrement again leaves the index on the last consumed element.
				pic.AddElement(de, curDisplayElementIndex, false, true);

				curDisplayElementIndex++;

				AddTrailingElements(cTable, ref curDisplayElementIndex, pic); // AddTrailingElements leaves curDisplayElementIndex at y+1
		
				curDisplayElementIndex--;
			}
		
		} // method

		// procedure assumes curDisplayElementIndex will be incremented (!), therefore curDisplayElementIndex will be x+1 when we overflouw

		private void AddTrailingElements(ChildTable cTable, ref int curDisplayElementIndex, PageInfoCollection pic)
		{
			// Consumes the consecutive elements that are not records, captions or add-new rows.
			// For example, a footer at 50 and a summary at 51 followed by a record at 52 leave the
			// index at 52. It also stops at the end of DisplayElements.
			while (cTable.DisplayElements.Count > curDisplayElementIndex && this.IsTrailingElement(cTable.DisplayElements[curDisplayElementIndex]))
			{
				pic.AddTrailingElement(cTable.DisplayElements[curDisplayElementIndex], curDisplayElementIndex);
				curDisplayElementIndex++;
			}
		}

		private bool IsTrailingElement(Element e)
		{
			// Everything else counts as trailing, including footers, summaries, previews, filter
			// bars and column headers.
			if (e.Kind != DisplayElementKind.Record
				&& e.Kind != DisplayElementKind.Caption
                && e.Kind != DisplayElementKind.AddNewRecord)
				return true;

			return false;
		}

        /// <summary>
        /// Moves to the Previous page - current page - 1
        /// </summary>
        /// <remarks>Current page will be changed to the Previous page if it is in Page mode(Not Scroll
        /// mode). This method will not work in scroll mode.
        /// </remarks>
		public void MovePreviousPage()
		{
			// On page 1, or when paging is off, the page does not change.
			if (IsPagingOn(this.CurrentPage, this.PageSize) && this.CurrentPage >= 2)
				this.CurrentPage -= 1;
		}
        /// <summary>
        /// Moves to the Next page - current page + 1
        /// </summary>
        /// <remarks>Current page will be changed to the Next page if it is in Page mode(Not Scroll
        /// mode). This method will not work in scroll mode.
        /// </remarks>
        public void MoveNextPage()
		{
            // The current page is read once and used for both checks; the increment happens unless
            // paging is off or the page equals Pages + 1.
            int cp = this.CurrentPage;
			if (IsPagingOn(cp, this.PageSize) && cp != this.Pages + 1)
				this.CurrentPage += 1;
		}

		/// <summary>
		/// Returns true only for a row of a selected record. With RowsPerRecord 2, the record's
		/// second row returns false, so each selected record adds just one row to
		/// visibleSelectedRows.
		/// </summary>
		private bool IsSelectedRecord(Element e, GridTable gTable)
		{
			bool hasSelectedRecord = false;

			if (e.ParentRecord != null && e.ParentRecord.IsSelected())
				hasSelectedRecord = true;
			
			// find whether the row is the FIRST row of the record since we select only those rows in SelectedRows
			// the first row of the record contains the bgcolor, font etc

			if (hasSelectedRecord)
			{
				GridTableDescriptor tableDescr = gTable.TableDescriptor;
				if (tableDescr.RowsPerRecord > 1 && e is GridRecordRow)
				{
					GridRecordRow rr = (GridRecordRow)e;
					if (rr.ParentElement.RecordRows.IndexOf(rr) != 0)
						hasSelectedRecord = false;												
				}
			}

			return hasSelectedRecord;
		}


		private TableRow CreateRowFromDisplayElement(Element e, int rowIndex, GridTable gTable,System.Web.UI.WebControls.Table table)
		{
			// Creates the row, applies the row-level style, records selection and current-row
			// state, then sets a default height by element kind and fills the cells.
			GridRow row = new GridRow(e, gTable, this, rowIndex);

			// Column -1 gives the style of the row as a whole rather than of a cell.
			GridTableCellStyleInfo rowStyle = gTable.GetTableCellStyle(rowIndex, -1);
			InitRowFromRowStyle(row, rowStyle);

			// the element that is current in the displayed table
			Element currentElement = this.CurrentTable.CurrentElement;

			// Nested table rows are never recorded as selected, even when their parent record is
			// selected.
			if (IsSelectedRecord(e, gTable) && this.IsSelectionOn() && e.Kind != DisplayElementKind.NestedTable)
			{
				visibleSelectedRows.Add(row);
			}

			// CurrentRow can be assigned more than once in this method. The last matching
			// condition wins, and the value also persists across rows until another row matches.
			if (e == currentElement)
				this.CurrentRow = row;

			switch (e.Kind)
			{
				case DisplayElementKind.Record:
				case DisplayElementKind.AddNewRecord:
					// Every row of the current record becomes CurrentRow and joins
					// visibleSelectedRows even if it is not selected; the Contains check avoids
					// adding a row twice when the selection test above already added it.
					if (e.ParentRecord == currentElement)
					{
						this.CurrentRow = row;
						if (!visibleSelectedRows.Contains(row))
							visibleSelectedRows.Add(row);
					}

					row.Height = (Unit)gTable.DefaultRecordRowHeight;
					FillTableRowFromRowElement(row, e, gTable, rowIndex);
					break;
				case DisplayElementKind.Caption:
					if (e.ParentSection == currentElement || e.ParentGroup == currentElement)
						this.CurrentRow = row;
					row.Height = (Unit)gTable.DefaultCaptionRowHeight;
					FillTableRowFromRowElement(row, e, gTable, rowIndex);
					break;
				// Column header rows are also recorded in the table's HeaderList and are
				// top-aligned.
				case DisplayElementKind.ColumnHeader:
					row.Height = (Unit)gTable.DefaultColumnHeaderRowHeight;
					gTable.HeaderList.Add(row);
					row.VerticalAlign = VerticalAlign.Top;
					FillTableRowFromRowElement(row, e, gTable, rowIndex);
					break;

				// Nested table rows use the group footer section height.
				case DisplayElementKind.NestedTable:
				case DisplayElementKind.GroupFooter:
					row.Height = (Unit)gTable.DefaultGroupFooterSectionHeight;
					FillTableRowFromRowElement(row, e, gTable, rowIndex);
					break;
                case DisplayElementKind.GroupPreview:
                    row.Height = (Unit)gTable.DefaultGroupPreviewSectionHeight;
                    FillTableRowFromRowElement(row, e, gTable, rowIndex);
                    break;
				case DisplayElementKind.RecordPreview: 
					row.Height = (Unit)gTable.DefaultRecordPreviewRowHeight;
					FillTableRowFromRowElement(row, e, gTable, rowIndex);
					break;
				case DisplayElementKind.Summary:
					row.Height = (Unit)gTable.DefaultSummaryRowHeight;

					// When the table descriptor has relations, FillSummaryRowDisplay is used
					// instead. It receives the web table rather than this row, and this row is
					// returned with only its height set.
					if (this.TableDescriptor.Relations.Count <= 0)
						FillTableRowFromRowElement(row, e, gTable, rowIndex);
					else
						FillSummaryRowDisplay(table,e, gTable, rowIndex);
					break;

				case DisplayElementKind.GroupHeader:
					row.Height= (Unit)gTable.DefaultGroupHeaderSectionHeight;
                    FillTableRowFromRowElement(row, e, gTable, rowIndex);
					break;
				// None and FilterBar rows get no default height, so they are left to their
				// content.
				case DisplayElementKind.None:
				case DisplayElementKind.FilterBar:
					FillTableRowFromRowElement(row, e, gTable, rowIndex);
					break;
			}
			return row;
		}

		private void InitRowFromRowStyle(GridRow row, GridTableCellStyleInfo rowStyle)
		{
			// The back color is always copied. Click handling is registered only for enabled rows
			// other than group previews, summaries, nested tables and column headers.
			row.BackColor = rowStyle.BackColor;

            if (rowStyle.Enabled && row.DisplayElement.Kind != DisplayElementKind.GroupPreview && row.DisplayElement.Kind != DisplayElementKind.Summary && 
                row.DisplayElement.Kind != DisplayElementKind.NestedTable && row.DisplayElement.Kind != DisplayElementKind.ColumnHeader)
            {
				Scripter.AddElementID(row.ClientID);				
				Scripter.AddElementEvent(row.ClientID, "onclick", "EG_OnGRClick(event)", false);

				// Hover scripts also need either a hover color or auto format, and they are left
				// out while printing.
				if (this.TableDescriptor.TableOptions.AllowHover)
				{
					// we add onmouseover and onmouseout scripts to all rows, column headers 
					// will be disabled (not selected) (they won't receive mouse events anyway)
                    if (this.TableDescriptor.TableOptions.RecordMouseHoverColor != Color.Empty || this.UseAutoFormat)
					{
						if (!this.m_bIsPrinting)
						{
							Scripter.AddElementEvent(row.ClientID, "onmouseover", "EG_OnGRMouseOver( event )", false);
							Scripter.AddElementEvent(row.ClientID, "onmouseout", "EG_OnGRMouseOut( event )", false);
						}
					}
				}
			}
		}

		private void InitializeGroupDropArea(System.Web.UI.WebControls.Table topLevelTable, GridTable gtable)
		{			
			// Builds the single row appended to the top-level table. Its first cell holds a table
			// of group header rows, and an optional second cell holds the search box and button.
			System.Web.UI.WebControls.TableRow row1 = new System.Web.UI.WebControls.TableRow();

            // Without a CSS class, the row gets an inline back color; with a class set, the class
            // supplies the styling, and the HighlightText fore colors below are skipped as well.
            if (this.GroupDropAreaCssClass == String.Empty)
                row1.BackColor = GetGroupDropAreaBackColor();
            else
                row1.CssClass = this.GroupDropAreaCssClass;
			
			row1.HorizontalAlign = HorizontalAlign.Justify;
			
			string gdropText =  Utils.ReplaceSpaces(" " + this.GroupDropAreaText + " ");

			System.Web.UI.WebControls.TableCell cell = new System.Web.UI.WebControls.TableCell();
			cell.ID = topLevelTable.ID + "td";

			string clientID = topLevelTable.ClientID + "td";
			// Text-selection suppression is registered only at run time, while the zero border is
			// registered in every case.
			if (!DesignTime)
			{
				Scripter.AddElementID( clientID );

				Scripter.AddElementEvent(clientID, "onselectstart", "return false;", false);
				Scripter.AddStyleAttribute(clientID, "-moz-user-select", "none");
			}
			Scripter.AddStyleAttribute(clientID, "border-width", "0px");

			cell.HorizontalAlign = HorizontalAlign.Justify;

			System.Web.UI.WebControls.Table table1 = RenderUtils.CreateTable();
            if (this.GroupDropAreaCssClass == String.Empty)
                table1.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.HighlightText);

			cell.Controls.Add(table1);
			table1.CellPadding = 3;
				
			AddGroupHeaderRows(table1, gtable, gdropText);

            // When the control has a height, the row's height is the sum of the inner rows'
            // heights: inner rows of 20px and 25px give 45. Rows with an empty height contribute
            // 0.
            if (this.Height != Unit.Empty)
            {
                double curHeight = 0;
                foreach (TableRow row in table1.Rows)
                {
                    curHeight += row.Height.Value;
                }
                row1.Height = (int)curHeight;
            }

			row1.Cells.AddAt(0, cell);

			// Add the search text box and the search button
			
			cell.ColumnSpan = GetVisibleColsCount(gtable) + (this.ShowSearchBox ? -1 : 0);
            #region Add Search Textbox and Button
            // The drop area cell spans the visible columns, or one fewer when the search box is
            // shown so that the search cell fits: 6 visible columns give a span of 5.
            if (ShowSearchBox)
            {
                cell = new System.Web.UI.WebControls.TableCell();
                cell.BorderWidth = 0;
                cell.HorizontalAlign = HorizontalAlign.Right;
                row1.Cells.Add(cell);

                table1 = RenderUtils.CreateTable();
                if (this.GroupDropAreaCssClass == String.Empty)
                    table1.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.HighlightText);

                cell.Controls.Add(table1);

                System.Web.UI.WebControls.TableRow tableRow1 = new System.Web.UI.WebControls.TableRow();
                cell = new TableCell();

                HtmlInputText textBox = new HtmlInputText();
                // Server IDs are built from ID and client registrations from ClientID, each with
                // its own suffix, so the two are kept in step by hand.
                textBox.ID = this.ID + "~SearchBox";

                textBox.Attributes.Add("onselectstart", "return true");

                // Persists the last used search value
                textBox.Value = this.SearchTextBoxValue;

                // otherAd is set only under UseAutoFormat and is read again later only under the
                // same condition.
                GridAutoFormatSettingBase otherAd = null;
                if (UseAutoFormat)
                {
                    otherAd = OwnAutoFormatImpl.GetCurrentAutoFormat();
                    textBox.Attributes.Add("class", otherAd.ButtonBarEditCssClass);
                    textBox.Style.Add(HtmlTextWriterStyle.Height, "19px");
                }
                
                cell.Controls.Add(textBox);

                tableRow1.Cells.Add(cell);

                cell = new TableCell();
                cell.ID = this.ID + "~SearchButton";

                string clientId = this.ClientID + "~SearchButton";
                HtmlInputSubmit button = new HtmlInputSubmit();
                button.Value = "Search";
                button.ID = this.ID + "_SearchBtn";

                string buttonClientId = this.ClientID + "_SearchBtn";

                Scripter.AddElementID( clientId ); 
                Scripter.AddElementID( buttonClientId );

                // At run time, clicking the search cell runs the search script, while the button's
                // own click handler returns false.
                if (!DesignTime)
                {
					Scripter.AddElementEvent( clientId, "onclick", "EG_OnSearchStart( this )", false);

					Scripter.AddElementEvent( buttonClientId, "onclick", "return false;", true);
					Scripter.AddElementAttribute( buttonClientId, "title", "Clear the textbox and click on this button to clear the search");                    
                }

                if (UseAutoFormat)
                {
                    button.Attributes.Add("class", otherAd.ButtonBarCssClass);
                    button.Style.Add(HtmlTextWriterStyle.Height, "23px");
                }

                cell.Controls.Add(button);

                tableRow1.Cells.Add(cell);

                table1.Rows.Add(tableRow1);
            }
			#endregion

            topLevelTable.Rows.Add(row1);
		}

		private void AddGroupHeaderRows(System.Web.UI.WebControls.Table table, GridTable gtable, string GroupDropAreaText)
		{
			// Adds one header row per table, containing a name cell, then either a drop hint or
			// one cell per grouped column, then an empty trailing cell. It recurses for
			// master-details relations, so each related table gets its own row in the same table.
			TableRow hdrRow = new TableRow();
			table.Rows.Add(hdrRow);
			// The table key in the ID keeps rows of different related tables distinct.
			hdrRow.ID = this.ID + Utils.GetTableKey(gtable) + "groupdroparea";
			string hdrClientId = this.ClientID + Utils.GetTableKey(gtable) + "groupdroparea";

			Scripter.AddElementID(hdrClientId);
			Scripter.AddStyleAttribute(hdrClientId, "height", gtable.DefaultColumnHeaderRowHeight.ToString());

            System.Web.UI.WebControls.TableCell cell0 = new System.Web.UI.WebControls.TableCell();
            cell0.Text = gtable.TableDescriptor.Name;

            if (this.UseAutoFormat)
                cell0.CssClass = OwnAutoFormatImpl.GetCurrentAutoFormat().GroupDropAreaCssClass + "Text";
            else
                cell0.CssClass = gtable.TableDescriptor.GroupDropAreaCssClass;

			Scripter.AddStyleAttribute(hdrClientId, "border-width", "0");

            hdrRow.Cells.AddAt(0, cell0);

			// With no grouped columns, the hint text sits in a non-wrapping div with hidden
			// overflow and a tooltip.
			if (gtable.TableDescriptor.GroupedColumns.Count == 0) 
			{
				cell0 = new System.Web.UI.WebControls.TableCell();

				cell0.Style.Add("cursor", "default");
				
				WebControl ctrl = new WebControl(HtmlTextWriterTag.Div);
				ctrl.ID = hdrRow.ID + "_div";

				string ctrlClientId = hdrClientId + "_div";
				Scripter.AddElementID(ctrlClientId);
				Scripter.AddElementAttribute(ctrlClientId, "nowrap", "nowrap");
				Scripter.AddStyleAttribute(ctrlClientId, "overflow", "hidden");

				LiteralControl html1 = new LiteralControl(this.GroupDropAreaText);
				ctrl.ToolTip = this.GroupDropAreaTextTooltip;

                if (this.UseAutoFormat)
                    ctrl.CssClass =  OwnAutoFormatImpl.GetCurrentAutoFormat().GroupDropAreaCssClass + "Text";
                else
                    ctrl.CssClass = gtable.TableDescriptor.GroupDropAreaCssClass;

				ctrl.Controls.Add(html1);

				cell0.Controls.Add(ctrl);
				hdrRow.Controls.Add(cell0);
			}
			else
			{
				System.Web.UI.WebControls.TableCell cell;

				cell = new System.Web.UI.WebControls.TableCell();
				hdrRow.Cells.Add(cell);
				cell.BorderWidth = new Unit(0);
				System.Web.UI.WebControls.Table table1 = RenderUtils.CreateTable();
				table1.ForeColor = Appearance.ColumnHeaderCell.TextColor;

				cell.Controls.Add(table1);

				System.Web.UI.WebControls.TableRow hdrRow2 = new System.Web.UI.WebControls.TableRow();

				// The inner row's ID gets a random suffix from 0 to 99 appended to the header
				// row's ID.
				hdrRow2.ID = hdrRow.ID + "_" + new Random().Next(100).ToString();

				string hdrRow2ClientId = hdrRow2.ClientID;
				Scripter.AddElementID(hdrRow2ClientId);
				Scripter.AddElementAttribute(hdrRow2ClientId, "height", gtable.DefaultColumnHeaderRowHeight.ToString() + "px");

				table1.Rows.Add(hdrRow2);
				
				hdrRow2.BackColor = SystemColors.Control;

				SortColumnDescriptorCollection gc = gtable.TableDescriptor.GroupedColumns;
				// One header cell is created per grouped column, in grouping order, with the
				// column looked up by mapping name.
				for (int i=0;i<gc.Count;i++)
				{
					SortColumnDescriptor gd = gc[i];
					System.Web.UI.WebControls.TableCell cell1 = new System.Web.UI.WebControls.TableCell();
					InitGroupHeader(cell1,  gtable.TableDescriptor.Columns.FindByMappingName(gd.Name), gtable);
					hdrRow2.Cells.Add(cell1);
				}
			}

			System.Web.UI.WebControls.TableCell cell2 = new System.Web.UI.WebControls.TableCell();
			hdrRow.Cells.Add(cell2);

			foreach (RelationDescriptor rel in gtable.TableDescriptor.Relations)
			{
				// Only master-details relations recurse; other relation kinds get no header row
				// here.
				if (rel.RelationKind != RelationKind.RelatedMasterDetails) continue;

				AddGroupHeaderRows(table, gtable.RelatedTables[rel.Name] as GridTable, GroupDropAreaText);
			}

		}

		// takes care of painting the group footer, caption, rsubheader rows....
		private void FillTableRowFromRowElement(GridRow row, Element rowElem, GridTable table, int rowIndex)
		{
			// Walks every column of the row and creates one cell per visible position. It skips
			// hidden row header cells, merges covered ranges into spans, and renders nested child
			// tables inside their cell.
			GridTableDescriptor gtableDescr = table.TableDescriptor;

			int colCount = gtableDescr.GetColCount();

			for (int curCol = 0; curCol < colCount; curCol++) 
			{
				GridTableCellStyleInfo cellStyle = table.GetTableCellStyle(rowIndex, curCol);

                // we don't want to display rowheader cell when 
                // ShowRowHeaders is false or DefaultRowHeaderWidth is 0
                if (cellStyle.CellType == "RowHeaderCell" && 
                    (!table.TableOptions.ShowRowHeader || table.DefaultRowHeaderWidth <= 0))
                    continue;
                
                // ri is the single cell; ri2 is the covered range containing it. They differ only
                // when the cell belongs to a merged range.
                GridRangeInfo ri = GridRangeInfo.FromTlhw(rowIndex, curCol, 1, 1);
				GridRangeInfo ri2 = table.GetCoveredRange(rowIndex, curCol);

				GridColumnDescriptor cd = table.GetColumnDescriptorAt(rowElem, curCol);

				TableCell cell = CreateCell(cellStyle, rowElem, cd, ri2, row, table);
                // cellindex holds a key such as "R5:C2" and is passed to ResolveCellTypeList only
                // for cells without a template.
                cellindex = "R" + rowIndex.ToString() + ":C" + curCol.ToString();

                ITemplate template = cell is GridCell ? ((GridCell)cell).Template : null;
                
                if (template == null)
                {
                    this.ResolveCellTypeList(cellStyle.CellType, cellindex);
                }

				bool visible = true;

				// A cell covered by a range that starts on an earlier row is not emitted, because
				// the row span from above already occupies it.
				if (ri != ri2)
				{
					if (ri2.Top < ri.Top)
						visible = false;

					if (visible)
					{
						// For a range starting on this row, spans are applied and the loop jumps
						// past the range: curCol 1 with width 3 becomes 3, and the loop's
						// increment makes it 4.
						cell.ColumnSpan = ri2.Width;
						cell.RowSpan	= ri2.Height;

						// A group caption starting at column 0 gives up one column of span when
						// row headers are hidden, matching the row header cell skipped above.
						if (((GridTableCellStyleInfoIdentity)cellStyle.Identity).TableCellType == GridTableCellType.GroupCaptionCell && ri2.Left == 0)
							if (!table.TableOptions.ShowRowHeader || table.DefaultRowHeaderWidth <= 0)
								cell.ColumnSpan -= 1;

						curCol += ri2.Width;

						curCol--; // for for loop's ++curCol					

						// A nested table is rendered into this cell. The parent table's
						// FilteredChildTable is pointed at this child and CorrectParentRecord is
						// set when the records differ, both during RenderAll only, and both are
						// restored right after it.
						if (cellStyle.TableCellIdentity.TableCellType == GridTableCellType.NestedTableCell)
						{
							this.nestedTableRendered = true;

                            // In fixed layout, the cell spans all visible columns of the control's
                            // table rather than the covered width.
                            if (this.TableLayoutMode == TableLayoutMode.Fixed)
                            {
                                cell.ColumnSpan = this.Table.TableDescriptor.VisibleColumns.Count;
                            }
							cell.Style.Add("padding-top", "5px");
							cell.Style.Add("padding-bottom", "5px");
							cell.Style.Add("padding-right", "2px");
							cell.Style.Add("padding-left", "2px");
							cell.Style.Add("border","none");
							GridNestedTable gnt = (GridNestedTable)rowElem;

							bool isEmpty = true;

							// The client name and the server ID share the same suffix, built from
							// the child table's name and Id.
							String tableName = topLevelTable.ClientID + string.Format("_Table{0}{1}", gnt.ChildTable.Name, gnt.ChildTable.Id);

							System.Web.UI.WebControls.Table cTable = CreateWebTable(gnt.ChildTable, true, out isEmpty, tableName);
                            cTable.ID = topLevelTable.ID + string.Format("_Table{0}{1}",gnt.ChildTable.Name,gnt.ChildTable.Id);
							ChildTable orgTable = gnt.ChildTable.ParentTable.FilteredChildTable;

							gnt.ChildTable.ParentTable.FilteredChildTable = (ChildTable) gnt.ChildTable;
					
							if (gnt.ParentRecord != gnt.ChildTable.ParentDisplayElement.ParentRecord)							
								this.CorrectParentRecord = gnt.ParentRecord;
							
							RenderAll(cTable, gnt.ChildTable.ParentTable, gnt.ChildTable);
							
							this.CorrectParentRecord = null;

							gnt.ChildTable.ParentTable.FilteredChildTable = orgTable;		

							cell.Controls.Add(cTable);
						}
						else if (rowElem.Kind == DisplayElementKind.GroupHeader
							|| rowElem.Kind == DisplayElementKind.GroupFooter)
						{
							// An empty covered cell in a group header or footer gets a height of
							// 10.
							if (cellStyle.Text == string.Empty)
								cell.Height = 10;
						}
					}
				}

				if (visible)
				{
					// Without an explicit row height, cells fill the full row height; filter bar
					// cells are excluded.
					if (row.Height.IsEmpty && rowElem.Kind != DisplayElementKind.FilterBar)
						cell.Height = new Unit(100, UnitType.Percentage);							

					InitCell(cell, cellStyle, rowElem, cd, ri2, row, table);

					bool isnerowempty = false;

					GridChildTable dummy = rowElem.ParentChildTable as GridChildTable;
					if (dummy != null && dummy.IsEmpty)
						isnerowempty = true;

					// A push button cell is left out only when AddNew is disallowed and the child
					// table is empty. Empty-cell types are never added, and the row's CssClass
					// ends up as that of the last cell added.
					if (table.ParentTableDescriptor.AllowNew 
						|| (cellStyle.CellType != "PushButton" || !isnerowempty))
					{
						if (((GridTableCellStyleInfoIdentity)cellStyle.Identity).TableCellType != GridTableCellType.EmptyCell)
						{
							row.CssClass = cellStyle.CssClass;
							row.Cells.Add(cell);
						}
					}
				}
			}
		}

    }
}
