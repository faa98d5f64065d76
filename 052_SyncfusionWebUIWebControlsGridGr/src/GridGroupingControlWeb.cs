/*
 * Turns grid actions sent from the browser into changes on the grid's sort, group, filter, paging,
 * expand, edit and print state, and builds the script the client object needs. Postbacks and
 * callbacks both route by the argument's first character: a leading brace goes to the JSON
 * handler, anything else is split into four colon-separated fields and dispatched on the action
 * name. Most toolbar actions first raise the bar-button click event, and a handler that sets
 * Handled suppresses the built-in behaviour. Actions share the forceFocusOnGrid and
 * ensureCurrentRecordVisible flags and several ViewState keys, and PRINT_END depends on the values
 * PRINT_START saved. During a callback, the control hierarchy is rebuilt and client properties are
 * registered before the base class produces the result.
 */
using System;
using System.Text;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.CodeDom.Compiler;
using System.Resources;
using System.Web.Security;
using System.ComponentModel;
using System.Collections.Generic;
using System.Security.Permissions;
using System.Security;
using System.Runtime.CompilerServices;
using System.Web.Script.Serialization;
using System.Linq.Expressions;
using System.Data;

using Syncfusion.Web;
using Syncfusion.Web.UI.WebControls.Shared;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Web.UI.WebControls.Shared.ClientSide;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.ClientTemplate;
using Syncfusion.Grouping;
using Syncfusion.Web.Grid;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    public partial class GridGroupingControl : CallbackDataBoundControl, IAutoFormat, IPagingContainer, IPageableItemContainer, IImagePropertiesOwner, IPropertiesCollectionOwner, IOptionsOwner, IPostBackEventHandler, ICustomTypeDescriptor, ITableEventsTarget, IScriptProviderService
	{
        /// <summary>
        /// Dispatches a four-field argument (action, source type, active element key, assist value)
        /// to one of the grid actions; which field means what varies by action, e.g. GOTOPAGE reads
        /// the page from the active element while GROUP reads a position from the assist value.
        /// </summary>
        private void ProcessClientEvent(string eventArgument)
		{
			string sActionID        = string.Empty;
			string sSourceType      = string.Empty;
			string sActiveElement   = string.Empty;
			string sAssistElement   = string.Empty;
			// A malformed argument comes back with all four fields empty, which the check below
			// then rejects.
			this.ParseEventArgument(eventArgument,ref sActionID,ref sSourceType,ref sActiveElement,ref sAssistElement);

            // The active element must be non-empty for every action, including pager buttons, so
            // the client always has to send something in that field.
            if (sActionID != string.Empty && sActiveElement != string.Empty)
			{
                // Set for any well-formed argument, even one whose action name matches no case
                // below.
                forceFocusOnGrid = true;

                switch (sActionID)
				{

					// Column and group header clicks both arrive here; the out flag decides
					// whether the column's own sort or its group's sort is toggled.
					case "SORT":
                        CheckBrowseMode();

						GridTable tableSort = null;
						bool isHeader;
                        // The resolved table can be a nested child table, so all descriptor
                        // changes below go to that table and not to the top-level one.
                        GridColumnDescriptor columnSort = Utils.GetColumnFromKey(sActiveElement,this.Table,out tableSort, out isHeader);
                        if (!columnSort.TableDescriptor.TableOptions.AllowSortColumns)
                            break;
						// Sorting is skipped entirely when the column's table does not allow
						// sorting, before any rebind.
						ChangeSorting(columnSort,tableSort,isHeader);
                        this.DoDataBound();
                        break;

					// A column dropped into the group area; the assist value is the target
					// position among the grouped columns.
					case "GROUP":
                        CheckBrowseMode();

						GridTable tableInsert = null;
						bool isTempleted;
						GridColumnDescriptor columnInsert = Utils.GetColumnFromKey(sActiveElement, this.Table, out tableInsert, out isTempleted);
						// Convert.ToInt32 throws on non-numeric text, so the client must always
						// send a number here.
						int index = Convert.ToInt32(sAssistElement);

                        // no position given: append after the last grouped column
                        if (index == -1)
                            index = tableInsert.TableDescriptor.GroupedColumns.Count;

                        // Grouping keeps an existing sort direction on the column; an unsorted
                        // column is grouped ascending and also gets a sort entry at the same index
                        // as its intended group position.
                        ListSortDirection groupDirection = ListSortDirection.Ascending;
                        if (tableInsert.TableDescriptor.SortedColumns.Contains(columnInsert.MappingName))
                            groupDirection = tableInsert.TableDescriptor.SortedColumns[columnInsert.MappingName].SortDirection;
                        else
                            tableInsert.TableDescriptor.SortedColumns.Insert(index, new SortColumnDescriptor(columnInsert.MappingName, groupDirection));

                        SortColumnDescriptor groupDescriptor = new SortColumnDescriptor(columnInsert.MappingName, groupDirection);
                        // Already grouped: this is a reorder, and the column keeps the direction
                        // it had as a group rather than the one read from the sort list.
                        if (tableInsert.TableDescriptor.GroupedColumns.IndexOf(columnInsert.MappingName) != -1)
                        {
                            groupDescriptor.SortDirection = tableInsert.TableDescriptor.GroupedColumns[columnInsert.MappingName].SortDirection;
                            // the old position is removed first, so a destination after it moves back by one
                            if (tableInsert.TableDescriptor.GroupedColumns.IndexOf(columnInsert.MappingName) < index)
                                index--;
                            // Example: grouped [A,B,C], A dragged to position 2; A's index 0 is
                            // below 2, so the target becomes 1, removing A leaves [B,C], and
                            // inserting at 1 gives [B,A,C].
                            tableInsert.TableDescriptor.GroupedColumns.Remove(groupDescriptor.Name);
                            tableInsert.TableDescriptor.GroupedColumns.Insert(index, groupDescriptor);
                        }
                        else
                        {
                            tableInsert.TableDescriptor.GroupedColumns.Insert(index, groupDescriptor);
                        }

                        // No rebind is done here, unlike SORT; the flag only asks for the current
                        // record to stay in view.
                        ensureCurrentRecordVisible = true;
						break;

					// A grouped column dragged back to the header row; the assist value is its
					// target position in the column list.
					case "UNGROUP":
                        CheckBrowseMode();
						
						GridTable tableDelete = null;
		                bool isCell;
		                GridColumnDescriptor columnDelete = Utils.GetColumnFromKey(sActiveElement,this.Table,out tableDelete, out isCell); 
                        int j = Convert.ToInt32(sAssistElement);

                        // if new index is equal to -1, then we will set it to old index
                        if (j == -1)
                            j = columnDelete.index;

                        // The column is only repositioned when dragging columns is allowed;
                        // ungrouping itself happens either way.
                        if ((j != columnDelete.index)
                            && (tableDelete.TableOptions.AllowDragColumns))
                        {
                            // if destination index is less than current then we need to decrease it, since we will remove old element
                            // before move from list
                            if (columnDelete.index < j)
                                j--;
                            // interchange columns
                            tableDelete.TableDescriptor.Columns.Move(columnDelete.index, j);
                        }

                        // The sort entry is removed too, so an ungrouped column is left unsorted
                        // instead of silently keeping the group's order.
                        if (tableDelete.TableDescriptor.SortedColumns.Contains(columnDelete.MappingName))
                            tableDelete.TableDescriptor.SortedColumns.Remove(columnDelete.MappingName);
                        
                        tableDelete.TableDescriptor.GroupedColumns.Remove(columnDelete.MappingName);
						break;

					// Reorders visible columns only; the destination arrives as a Columns index
					// and is translated, while the source is looked up by name in the visible
					// list.
					case "MOVECOLUMN":
                        
						GridTable tableMove = null;
		                bool isPossible;
		                GridColumnDescriptor columnMove = Utils.GetColumnFromKey(sActiveElement,this.Table,out tableMove, out isPossible);
                        int destIndex = Convert.ToInt32(sAssistElement);
                        // convert columns index to visible index
                        int visibleIndex = Utils.ConvertColumnsIndexToVisibleColumnsIndex(destIndex, tableMove.TableDescriptor);
                        int sourceVisibleIndex = tableMove.TableDescriptor.VisibleColumns.IndexOf(columnMove.Name);
						tableMove.TableDescriptor.VisibleColumns.Move(sourceVisibleIndex,visibleIndex);

                        break;

					// The assist value carries the new width for the column named by the active
					// element.
					case "RESIZECOLUMN":
                        this.ResizeColumn(sActiveElement, sAssistElement);
						break;

					// Toggles the expanded state of a group or a record; any other element type
					// found by the key is ignored.
					case "GROUP_EXPAND":

						object element = Utils.GetTableElement(sActiveElement, this.Table);

						if (element is Group)
						{
							Group group = (Group)element;
							group.IsExpanded = !group.IsExpanded;
						}
						else if (element is Record)
						{
							// Only records become the current element; toggling a group leaves the
							// current element unchanged.
							Record record    = (Record)element;
							bool newState    = !record.IsExpanded;
							record.IsExpanded = newState; 

                            // Expand the first nested table
                            if (newState && record.HasNestedTables)
                            {
                                // Get number of nested tables under this record
                                int numNestedTables = record.NestedTables.Count;

                                // Only one
                                if (1 == numNestedTables)
                                {
                                    NestedTable nt = record.NestedTables[0];

                                    // Collapse the nested table
                                    nt.IsExpanded = false;

                                    // And expand the child table automatically
                                    nt.ChildTable.IsExpanded = true;
                                }
                            }

                            // Make the toggled record the current element
                            this.SetCurrentElement(element as Element);
						}                                                
						break;

					// When the request comes from the button bar with a button id, the click event
					// runs first and may take over the edit.
					case "START_EDIT":
                        // Check if we should use default behaviour for begin edit
                        bool doEdit = true;

                        // event handling
                        if (sSourceType == "BB" && sAssistElement != "")
                        {
                            ButtonBarItem b = ParseBarButtonID(sAssistElement);
                            ButtonBarItemClickEventArgs cea = new ButtonBarItemClickEventArgs(b);
                            OnBarButtonItemClicked(cea);

                            // Use default?
                            doEdit = !cea.Handled;
                        }

                        // Start editing
                        if (!doEdit)
                            break;

                        // Editing begins on the table holding the current record, not necessarily
                        // the top-level table.
                        CurrentTable.BeginEdit();
						break;

					// Print mode renders the whole grid unpaged and fully expanded, then restores
					// the layout when PRINT_END arrives on a later request.
					case "PRINT_START":
                        // Check if we should use default behaviour for printing
                        bool doPrintStart = true;

                        // event handling
                        if (sSourceType == "BB" && sAssistElement != "")
                        {
                            ButtonBarItem b = ParseBarButtonID(sAssistElement);
                            ButtonBarItemClickEventArgs cea = new ButtonBarItemClickEventArgs(b);
                            OnBarButtonItemClicked(cea);

                            // Use default?
                            doPrintStart = !cea.Handled;
                        }

                        // Start printing
                        if (!doPrintStart)
                            break;
                        
                        CheckBrowseMode();

						// These four values are what PRINT_END reads back; it unboxes them
						// directly, so PRINT_END must come after a PRINT_START in the same page's
						// view state.
						ViewState["PageSizeBeforePrint"] = this.PageSize;
						ViewState["RowStatesBeforePrint"] = GetExpandedState();
						ViewState["HeightBeforePrint"] = Height;
						ViewState["WidthBeforePrint"] = Width;


                        // Clearing the fixed size lets the full grid render for printing instead
                        // of a scrolling viewport.
                        Height = Unit.Empty;
                        Width = Unit.Empty;

                        // expand all
						this.Table.TopLevelGroup.ExpandAllGroups(false);
                        // set page size to zero
                        PageSize = 0;

						// Records that a print is in progress for code that reads this flag.
						m_bIsPrinting = true;

                        string sCssClass = this.CssClass;
                        
                        string sPrintResourceUrl = ggwrmWebResourceManager.GetCommonHtmlWebResourceUrl(EResourceHtml.GridPrintDialog);

                        // After the callback response arrives, this script finds the grid's client
                        // object by ClientID and opens the print dialog resource, passing the
                        // grid's CSS class so the printed copy keeps its styling.
                        CallbackEnabler.AfterCallbackResponseScriptInternal = "var gridObj = __EssentialGridCollection.Get('" + ClientID + "');" +
                                                    "gridObj.Print('" + sPrintResourceUrl + "', '" + sCssClass + "');";
                        // With PageSize now zero, DoDataBound only rebinds when PageSize is above
                        // zero, so its rebind step is skipped here.
                        DoDataBound();
                        break;

					// Undoes PRINT_START: page size, expanded rows and size come back from view
					// state, then the keys are cleared.
					case "PRINT_END":
                        CheckBrowseMode();

						PageSize = (int) ViewState["PageSizeBeforePrint"];

						// recover old size state
                        SetExpandedState(ViewState["RowStatesBeforePrint"]);
                        
						Height = (Unit) ViewState["HeightBeforePrint"];
						Width  = (Unit) ViewState["WidthBeforePrint"];

						// Clearing the keys keeps a later PRINT_END from restoring stale values.
						ViewState["PageSizeBeforePrint"] = null;
						ViewState["RowStatesBeforePrint"] = null;
						ViewState["HeightBeforePrint"] = null;
						ViewState["WidthBeforePrint"] = null;
                        break;

					// Makes the clicked element current; a key that resolves to nothing is
					// ignored.
					case "MOVETO":
						object currentElement = Utils.GetTableElement(sActiveElement, this.Table);

                        if (currentElement == null)                        
							break;
                        
                        this.SetCurrentElement(currentElement as Element);
                        
                        break;

                    // Two forms: a single-value pick from the filter drop-down, or an arbitrary
                    // filter whose column key carries a Custom~ prefix.
                    case "FILTER":
                        this.CheckBrowseMode();

				
                        bool bIsArbitraryFilter = false;
                        if (sActiveElement.StartsWith("Custom~"))
					    {
						    sActiveElement = sActiveElement.Replace("Custom~",string.Empty);
						    bIsArbitraryFilter = true;
					    }
					    			
                        // Extracting a column by the key
                        object element2 = Utils.GetTableElement(sActiveElement, this.Table);

					    // The key must resolve to a column descriptor; a row or group key is
					    // ignored.
					    if (!(element2 is GridColumnDescriptor))
						    break;
				
                        GridColumnDescriptor column = element2 as GridColumnDescriptor;

                        if (!bIsArbitraryFilter)
						{
							// (All) removes this column's filter, (Empty) matches DBNull, and any
							// other text becomes an equality filter on that text.
							if (sAssistElement != "(All)")
							{
								RecordFilterDescriptor filterdesc = column.TableDescriptor.RecordFilters[column.Name];
										
								RecordFilterDescriptor newdesc;
						
								if (sAssistElement == "(Empty)")
									newdesc = new RecordFilterDescriptor(column.Name,
										new FilterCondition(FilterCompareOperator.Equals,DBNull.Value));
								else
									newdesc = new RecordFilterDescriptor(column.Name,
										new FilterCondition(FilterCompareOperator.Equals,sAssistElement));
						
								// An existing filter for the column is updated in place through
								// InitializeFrom rather than removed and re-added.
								if (filterdesc == null)
									column.TableDescriptor.RecordFilters.Add(newdesc);
								else
									filterdesc.InitializeFrom(newdesc);
							}
							else
							{
								column.TableDescriptor.RecordFilters.Remove(column.Name);
							}
						}
						else
						{
							// Each line is one tab-separated filter; splitting on both CR and LF
							// turns CRLF into an empty entry, which the loop skips.
							string[] sConditions = sAssistElement.Split(new char[] {'\r', '\n'});
							// Every record filter on the table is cleared, not only this column's,
							// before the custom conditions are added.
							column.TableDescriptor.RecordFilters.Clear();
							foreach (string s in sConditions)
							{
								if (s != string.Empty)
								{
									ParseFilterConditionString(s,column);
								}
							}
						}

                        break;

                    // The search box is a record filter with a fixed name, so removing it first
                    // makes each search replace the previous one.
                    case "SEARCH":
                        string searchBoxName = "~SearchBox~";
                        this.TableDescriptor.RecordFilters.Remove(searchBoxName);

                        // A handler that reports the search as handled leaves the old search
                        // filter removed and no new one added.
                        bool handled = this.RaiseOnSearchBoxBeforeUpdatingDataSource(sAssistElement);

                        if (handled)
                            break;

                        this.SearchTextBoxValue = sAssistElement;
                        // Empty search text stops here with the filter already removed, which
                        // clears the search.
                        if (Utilities.IsStringEmpty(sAssistElement))
                            break;

                        RecordFilterDescriptor searchDescriptor = new RecordFilterDescriptor();
                        StringBuilder expression = new StringBuilder();
                        // The text is matched as typed.
                        string searchText = LikeText(sAssistElement);
                        // Templated columns are skipped; every other visible column gets a
                        // substring like clause, joined with OR.
                        foreach (GridVisibleColumnDescriptor visibleColumn in this.TableDescriptor.VisibleColumns)
                        {
                            if (!this.IsTemplatedColumn(visibleColumn))
                            {
                                expression.AppendFormat("[{0}] like '*{1}*' OR ", visibleColumn.Name, searchText);
                            }
                        }

                        // Example: columns Name and City with text ab build "[Name] like '*ab*' OR
                        // [City] like '*ab*' OR "; removing the last four characters drops the
                        // trailing " OR ".
                        expression.Remove(expression.Length - 4, 4);
                        searchDescriptor.Expression = expression.ToString();

                        searchDescriptor.Name = searchBoxName;
                        this.TableDescriptor.RecordFilters.Add(searchDescriptor);

                        break;

					// The FIRST, LAST, PREVPAGE, NEXTPAGE, PREV, NEXT and CUSTOM cases all parse a
					// button id from the assist value and raise the bar-button click first;
					// Handled ends the action.
					case "FIRST":
                        ButtonBarItem e1 = ParseBarButtonID(sAssistElement);

                        ButtonBarItemClickEventArgs cea1 = new ButtonBarItemClickEventArgs(e1);
                        OnBarButtonItemClicked(cea1);
                        if (cea1.Handled) break;

                        // Go to the first page, if this grid binding supports paging
                        DataSourceView dsview = this.GetData();
                        // Page change and rebind happen only when the data source view supports
                        // paging; the move to the first record happens either way.
                        if (dsview.CanPage)
                        {
                            this.CurrentPage = 1;
                            this.DoDataBound();
                        }

						// and move to the first element
						this.CurrentTable.MoveFirst();
						
						ensureCurrentRecordVisible = true;

						break;

					case "LAST":
                        ButtonBarItem e2 = ParseBarButtonID(sAssistElement);

                        ButtonBarItemClickEventArgs cea2 = new ButtonBarItemClickEventArgs(e2);
                        OnBarButtonItemClicked(cea2);
                        if (cea2.Handled) break;

                        // Go to the last page, if this grid binding supports paging
                        DataSourceView dsview1 = this.GetData();
                        if (dsview1.CanPage)
						{
							// Pages is the count of pages, so the last page number equals it,
							// counting from 1.
							int Pages = this.Pages;
							this.CurrentPage = Pages;
							this.DoDataBound();
						}

						// and move to past of the last element
						this.CurrentTable.MoveLast();

						ensureCurrentRecordVisible = true;

						break;

					case "PREVPAGE":
                        ButtonBarItem e3 = ParseBarButtonID(sAssistElement);

                        ButtonBarItemClickEventArgs cea3 = new ButtonBarItemClickEventArgs(e3);
                        OnBarButtonItemClicked(cea3);
                        if (cea3.Handled) break;

						// The page changes before DoDataBound, which also steps back a page that
						// went past the end.
						this.MovePreviousPage();
						this.DoDataBound();
						break;

					case "NEXTPAGE":
                        ButtonBarItem e4 = ParseBarButtonID(sAssistElement);

                        ButtonBarItemClickEventArgs cea4 = new ButtonBarItemClickEventArgs(e4);
                        OnBarButtonItemClicked(cea4);
                        if (cea4.Handled) break;

						this.MoveNextPage();
						this.DoDataBound();
						break;

					case "PREV":
                        ButtonBarItem e5 = ParseBarButtonID(sAssistElement);

                        ButtonBarItemClickEventArgs cea5 = new ButtonBarItemClickEventArgs(e5);
                        OnBarButtonItemClicked(cea5);
                        if (cea5.Handled) break;
						
						// Move the current element back one step in order to make the current element the
						// last displayed one.
						this.CurrentTable.CurrentRecordManager.Navigate(-1);

						ensureCurrentRecordVisible = true;
                        break;

					case "NEXT":
                        ButtonBarItem e6 = ParseBarButtonID(sAssistElement);

                        ButtonBarItemClickEventArgs cea6 = new ButtonBarItemClickEventArgs(e6);
                        OnBarButtonItemClicked(cea6);
                        if (cea6.Handled) break;

						// Move to the next current element. Now this will be the first displayed element.
						this.CurrentTable.CurrentRecordManager.Navigate(1);

						ensureCurrentRecordVisible = true;
                        break;

					// The page number comes from the active element and counts from 1.
					case "GOTOPAGE":
						// Extracting the page number
						string sPage = sActiveElement;

						// If this page exists
						if (sPage != null  &&  sPage != "")
						{
							int iToPage = Convert.ToInt32(sPage);

							// Check the valid page index
							if (iToPage <= 0) break;
						
                            ButtonBarItem e7 = ParseBarButtonID(sAssistElement);

                            ButtonBarItemClickEventArgs cea7 = new ButtonBarItemClickEventArgs(e7);
                            OnBarButtonItemClicked(cea7);
                            if (cea7.Handled) break;

							// Move to that page
							this.CurrentPage = iToPage;
							this.DoDataBound();
						}
						break;

					case "CHANGEPAGESIZE":

                        // The new size comes from the active element; zero is accepted and
                        // negative values are rejected.
                        CheckBrowseMode();

						// Extracting the page size
						int iNewPageSize = Convert.ToInt32(sActiveElement);

						if (iNewPageSize < 0)
							break;

                        ButtonBarItem e8 = ParseBarButtonID(sAssistElement);

                        ButtonBarItemClickEventArgs cea8 = new ButtonBarItemClickEventArgs(e8);
                        OnBarButtonItemClicked(cea8);
                        if (cea8.Handled) break;

						this.PageSize = iNewPageSize;
						this.DoDataBound();
						break;

					// Unlike START_EDIT, the bar-button event is raised for any BB source, even
					// without a button id.
					case "POSTEDIT":
                        // Check if we should use default behaviour for end edit
                        bool doPostEdit = true;

                        // event handling
                        if (sSourceType == "BB")
                        {
                            ButtonBarItem b =  ParseBarButtonID(sAssistElement);
                            ButtonBarItemClickEventArgs cea = new ButtonBarItemClickEventArgs(b);
                            OnBarButtonItemClicked(cea);

                            // Use default?
                            doPostEdit = !cea.Handled;
                        }

                        // post the changes only
                        if (!doPostEdit)
                            break;
                        
                        // EndEdit commits the current record's changes, then the grid rebinds so
                        // it shows the saved data.
                        this.CurrentTable.EndEdit();

                        // Move to new current element keeping focus on edited record
                        ensureCurrentRecordVisible = true;

                        this.DoDataBound();
                        
                        break;

					case "CANCELEDIT":

                        // Check if we should use default behaviour for cancel edit
                        bool doCancelEdit = true;

                        // event handling
                        if (sSourceType == "BB")
                        {
                            ButtonBarItem b =  ParseBarButtonID(sAssistElement);
                            ButtonBarItemClickEventArgs cea = new ButtonBarItemClickEventArgs(b);
                            OnBarButtonItemClicked(cea);

                            // Use default?
                            doCancelEdit = !cea.Handled;
                        }

                        // cancel only if asked
                        if (!doCancelEdit)
                            break;

						this.CurrentTable.CancelEdit();
                        break;

					// The bar item is built as a DeleteRow item instead of being parsed from the
					// assist value.
					case "DELETE":

                        // Check if we should use default behaviour for delete
                        bool doDelete = true;

                        // event handling
                        if (sSourceType == "BB")
                        {
                            ButtonBarItem b = new ButtonBarItem(ButtonBarItemType.DeleteRow);
                            ButtonBarItemClickEventArgs cea = new ButtonBarItemClickEventArgs(b);
                            OnBarButtonItemClicked(cea);

                            // Use default?
                            doDelete = !cea.Handled;
                        }

                        // Delete only if asked
                        if (!doDelete)
                            break;

                        // A grid with no current record skips the deletion but still rebinds.
                        if (this.CurrentTable.CurrentRecord != null)
                        {
                            if (CurrentTable.CurrentRecordManager != null)
                        {
                            // Grids bound through DataSourceID delete through the record manager;
                            // others delete the record directly.
                            if (IsBoundUsingDataSourceID)
                                this.CurrentTable.CurrentRecordManager.DeleteCurrentRecord();
                            else
                                this.CurrentTable.CurrentRecord.Delete();
                            }
                            else
                            {
                                this.CurrentTable.CurrentRecord.Delete();
                            }
                        }

                        this.DoDataBound();
                        break;
					// Custom buttons have no built-in behaviour; the raised event is the whole
					// action.
					case "CUSTOM":	

                        ButtonBarItem e9 = ParseBarButtonID(sAssistElement);

                        ButtonBarItemClickEventArgs cea9 = new ButtonBarItemClickEventArgs(e9);
                        OnBarButtonItemClicked(cea9);	
                        break;			
				}
			}
		}

        /// <summary>
        /// Looks up the full column descriptor by the visible column's name; a column with an item
        /// template is left out of the search.
        /// </summary>
        private bool IsTemplatedColumn(GridVisibleColumnDescriptor gcd)
        {
            return this.TableDescriptor.Columns[gcd.Name].ItemTemplate != null;            
        }

		//The filterString should be text of string format. 
		private void ParseFilterConditionString(string s, GridColumnDescriptor gcd)
		{
			// Format: filter name, then Or or anything else for And, then operator and value
			// pairs. Example "F\tAnd\tGreaterThan\t5\tLessThan\t10" yields filter F with two
			// conditions combined by And.
			string[] sConditions = s.Split(new char[] {'\t'});
			RecordFilterDescriptor newdesc = new RecordFilterDescriptor(sConditions[0]);
			if (sConditions[1] == "Or")
				newdesc.LogicalOperator = FilterLogicalOperator.Or;
			else
				newdesc.LogicalOperator = FilterLogicalOperator.And;
			
			for (int i = 2 ; i < sConditions.Length ; i++)
			{
				FilterCompareOperator fco = FilterCompareOperator.Equals;
				// An unrecognized operator name falls back to Equals.
				switch (sConditions[i])
				{
					case "Equal": fco = FilterCompareOperator.Equals;break;
					case "NotEquals": fco = FilterCompareOperator.NotEquals;break;
					case "GreaterThan": fco = FilterCompareOperator.GreaterThan;break;
					case "GreaterThanOrEqualTo": fco = FilterCompareOperator.GreaterThanOrEqualTo;break;
					case "LessThan": fco = FilterCompareOperator.LessThan;break;
					case "LessThanOrEqualTo": fco = FilterCompareOperator.LessThanOrEqualTo;break;
					case "Like": fco = FilterCompareOperator.Like;break;
					case "Match": fco = FilterCompareOperator.Match;break;
				}

				// The pre-increment consumes the value that follows each operator, so the loop
				// steps two fields at a time.
				newdesc.Conditions.Add(fco,sConditions[++i]);
			}
			gcd.TableDescriptor.RecordFilters.Add(newdesc);
		}

        /// <summary>
        /// Sets a column width from the client; a key that resolves to no column is ignored.
        /// </summary>
        private void ResizeColumn(string activeElement, string assistElement)
        {
            bool isCell;
            GridTable tableInsert = null;
            GridColumnDescriptor columnDesc = Utils.GetColumnFromKey(activeElement, this.Table, out tableInsert, out isCell); 

            if (columnDesc != null)
            {
                // Convert.ToInt32 throws when the width text is not numeric.
                int widthResize = Convert.ToInt32(assistElement);

                columnDesc.Width = widthResize;
            }
        }
        /// <summary>
		/// This is an helper function that rebinds the grid, or steps 
		/// back one page when the current page is past the last one.
		/// </summary>
		/// 
		private void DoDataBound()
        {
            DataSourceView dsview = this.GetData();
            if (dsview.CanPage && this.PageSize > 0)
            {
                // Example: with 5 pages and CurrentPage set to 6, this lowers it to 5 and does not
                // bind on this call.
                if (CurrentPage > Pages)
                {
                    CurrentPage -= 1;
                }
                else
                {
                    this.DataBind();
                    // Called after each DataBind in this branch, so it follows every rebind this
                    // method performs.
                    this.TableDescriptor.EnableOneTimePopulate();
                }
            }				
		}

		/// <summary>
		/// Handles client-side events sent with a postback.
		/// </summary>
        [Syncfusion.Documentation.DocumentationExcludeAttribute]
        public void RaisePostBackEvent(string eventArgument)
		{
            // A leading brace marks a JSON argument; everything else uses the colon-separated
            // format.
            if (!eventArgument.StartsWith("{"))
			    ProcessClientEvent(eventArgument);
            else
                ProcessJSONClientEvent(eventArgument);
		}

		/// <summary>
		/// Selections are cleared before the current element moves, so only the new current row
		/// stays marked; the element's own parent table is updated, which matters for nested
		/// tables.
		/// </summary>
		private void SetCurrentElement(Element e)
		{
            this.ClearAllSelectedRecords();
			e.ParentTable.CurrentElement = e;
		}

		//Get The next Sorting order of the old order.  
		private SortingOrder GetNewSortingOrder(SortingOrder currentOrder)
		{
			switch (currentOrder)
			{
				case SortingOrder.Ascending:  return SortingOrder.Descending;
				default:                      return SortingOrder.Ascending;
			}
		}
	
		//Get the current sorting order of a given column.
		//If the column is not in the sorted list, return SortingOrder.None
		private SortingOrder GetCurrentSortingOrder(GridColumnDescriptor column)
		{
			SortingOrder currentOrder = SortingOrder.None;

			int index = column.TableDescriptor.SortedColumns.IndexOf(column.MappingName);

			if (index != -1)
				currentOrder = (column.TableDescriptor.SortedColumns[index].SortDirection == ListSortDirection.Ascending) ? SortingOrder.Ascending : SortingOrder.Descending;
		
			return currentOrder;
		}

		/// <summary>
		/// None removes the sort entry; the other two either add the column at the end of the sort
		/// list or change its direction in place, keeping its priority.
		/// </summary>
		private void SetNewSortingOrder(GridColumnDescriptor column, SortingOrder order)
		{
			switch (order)
			{
				case SortingOrder.None:
					column.TableDescriptor.SortedColumns.Remove(column.MappingName);
					break;
				case SortingOrder.Ascending:
					if (!column.TableDescriptor.SortedColumns.Contains(column.MappingName))
						column.TableDescriptor.SortedColumns.Add(column.MappingName, ListSortDirection.Ascending);
					else
						column.TableDescriptor.SortedColumns[column.MappingName].SortDirection = ListSortDirection.Ascending;
					break;
				case SortingOrder.Descending:
					if (!column.TableDescriptor.SortedColumns.Contains(column.MappingName))
						column.TableDescriptor.SortedColumns.Add(column.MappingName, ListSortDirection.Descending);
					else
						column.TableDescriptor.SortedColumns[column.MappingName].SortDirection = ListSortDirection.Descending;
					break;
				default:
					break;
			}
		}

		/// <summary>
		/// True means the click came from the column header, false means from a group caption.
		/// </summary>
		private void ChangeSorting(GridColumnDescriptor column, GridTable table, bool colHeader)
		{
			if (colHeader)
				ChangeColumnSorting(column,table);
			else
				ChangeGroupSorting(column,table);
		}

		/// <summary>
		/// Any direction other than Ascending maps to Descending.
		/// </summary>
		private static SortingOrder ToSortingOrder(ListSortDirection lsd)
		{
            return lsd == ListSortDirection.Ascending ? SortingOrder.Ascending : SortingOrder.Descending;
		}

		/// <summary>
		/// None maps to Ascending, since ListSortDirection has no unsorted value.
		/// </summary>
		private static ListSortDirection ToListSortDirection(SortingOrder sortingOrder)
		{
			return sortingOrder == SortingOrder.Descending ? ListSortDirection.Descending : ListSortDirection.Ascending;
		}

		/// <summary>
		/// Does nothing for a column that is not grouped; otherwise flips the group's direction and
		/// makes the column's sort entry match it.
		/// </summary>
		private void ChangeGroupSorting(GridColumnDescriptor column, GridTable table)
		{
			int gidx = table.TableDescriptor.GroupedColumns.IndexOf(column.MappingName);

			if (gidx != -1)
			{
				SortingOrder current = ToSortingOrder(table.TableDescriptor.GroupedColumns[gidx].SortDirection);
				SortingOrder order = GetNewSortingOrder(current);
			
				SetNewSortingOrder(column,order);
				
				table.TableDescriptor.GroupedColumns[gidx].SortDirection = ToListSortDirection(order);				
				// Cached collections are dropped so the regrouped order shows on the next render.
				table.ClearCollectionCaches();
			}
		}

		/// <summary>
		/// For a grouped column, the sort and group directions change together. Otherwise, Ctrl
		/// removes the sort and Shift adds to the existing sorts (both only with multi-sorting),
		/// and a plain click sorts by this column alone.
		/// </summary>
		private void ChangeColumnSorting(GridColumnDescriptor column, GridTable table)
		{
            SortingOrder current = GetCurrentSortingOrder(column);
			SortingOrder order = GetNewSortingOrder(current);

			int gidx = table.TableDescriptor.GroupedColumns.IndexOf(column.MappingName);

			if (gidx != -1)
			{
				SetNewSortingOrder(column,order);
				table.TableDescriptor.GroupedColumns[gidx].SortDirection = ToListSortDirection(order);
			}
			else
			{
				// If ctrl is pressed, remove the sorting of this column.
				
				object lShift = Page.Request.Params[RenderID + "CtrlPressed"];
				if (AllowMultiSorting && lShift != null && lShift as string == "true")
					order = SortingOrder.None;
				
				// The only way order can equal current is Ctrl on a column that is already
				// unsorted; in that case nothing changes.
				if (order != current)
				{
					object lHasShift = Page.Request.Params[RenderID + "ShiftPressed"];

					// Without multi-sorting, or with neither key pressed, every other sorted
					// column that is not grouped loses its sort, so grouped columns keep their
					// order.
					if (!AllowMultiSorting ||
						 ((lHasShift  == null || lHasShift  as string == "false") &&
						 (lShift      == null || lShift     as string == "false")))
					{
						if (column.TableDescriptor.GroupedColumns.IndexOf(column.MappingName) == -1)
						{
							for (int i = 0 ; i < table.TableDescriptor.Columns.Count ; i++)
							{
								GridColumnDescriptor current_column = table.TableDescriptor.Columns[i];

								// if this column has to be removed
								if (current_column != column &&
									table.TableDescriptor.GroupedColumns.IndexOf(current_column.Name) == -1 && 
									GetCurrentSortingOrder(current_column) != SortingOrder.None)
									SetNewSortingOrder(current_column, SortingOrder.None);
							}
						}
					}

					SetNewSortingOrder(column,order);
				}
			}
		}

		#region Event Parser
		/// <summary>
		/// Splits an event string into four fields; any count other than four empties all fields.
		/// Example: "SORT:H:a::b:x" becomes "SORT:H:a@#b:x", splits into four parts, and gives
		/// active element "a:b" and assist value "x".
		/// </summary>
		private void ParseEventArgument(string eventArgument,
			ref string actionID, ref string sourceType, 
			ref string activeElement, ref string assistElement)
		{
			bool isParseSuccessful = false;

            // replace '::' with '@#' !!!!!
            // otherwise search by time won't work!
            eventArgument = eventArgument.Replace("::", "@#");

            char[] c = { ':' };
			string[] parseArray = eventArgument.Split(c);

			if (parseArray.Length == 4)
			{
				actionID      = parseArray[0];
				sourceType    = parseArray[1];
				activeElement = parseArray[2].Replace("@#", ":");
                // A marker character in the assist value is turned back into a colon, letting the
                // assist part carry colons without adding fields.
                assistElement = parseArray[3].Replace('\u001B', ':');

				isParseSuccessful = true;
			}

			if (!isParseSuccessful)
			{
				actionID        = string.Empty;
				sourceType      = string.Empty;
				activeElement   = string.Empty;
				assistElement   = string.Empty;
			}
		}
		#endregion	

        /// <summary>
        /// Handles the JSON form, where a SourceType entry picks filter text, row drag-and-drop or
        /// Excel-style edit; other source types are ignored.
        /// </summary>
        private void ProcessJSONClientEvent(string eventArgument)
        {
            JavaScriptSerializer serializer = new JavaScriptSerializer();
            Dictionary<string, object> evtArgs = (Dictionary<string, object>)serializer.DeserializeObject(eventArgument);
            
            if (evtArgs.Count > 0)
            {
                switch (evtArgs["SourceType"].ToString())
                {
                    case "FilterText":
                        // Empty filter text is passed on as "Clear", so handlers and
                        // ProcessFilters receive that word rather than an empty string.
                        string filterString = evtArgs["FilterString"].ToString() != string.Empty ? evtArgs["FilterString"].ToString() : "Clear";

                        GridColumnDescriptor column = Utils.GetColumn(evtArgs["ColumnName"].ToString(), this.Table.TopLevelGroup);

                        // A handler that reports the event as handled stops the built-in
                        // filtering, but the text is still saved below.
                        bool isHandled = this.RaiseOnFilterTextChangedEvent(new FilterTextChangedEventArgs(filterString, column, evtArgs["FilterType"].ToString()));

                        if (!isHandled)
                        {
                            this.ProcessFilters(evtArgs["FilterType"].ToString(), filterString, column);
                        }

                        // Save data from filter edit box for future usage (return it back when the control reloads)
                        if (filterString != string.Empty)
                        {
                            // The saved text is returned to the filter box when the control
                            // reloads.
                            this.AddSavedFilterData(column.Name, filterString, evtArgs["FilterType"].ToString());
                        }
                        break;

                    case "DragDropRows":
                        
                        // Restore records from indexes
                        List<Record> records = new List<Record>();
                        // Each entry in Rows is an element key; keys that resolve to nothing are
                        // skipped, so the event may receive fewer records than were dragged.
                        foreach (object recordIndex in (object[])evtArgs["Rows"])
                        {
                            Record record = (Record)Utils.GetTableElement(recordIndex.ToString(), this.Table);
                            if (record != null)
                                records.Add(record);
                        }

                        this.RaiseOnRowsDropped(new GridDragDropEventArgs(records, evtArgs["TargetHtmlElement"].ToString()));

                        this.DoDataBound();
                        break;
                    case "ExcelEdit":
                        // The edit list is applied only when Update is "ok"; an empty or other
                        // value discards it.
                        string update = evtArgs["Update"].ToString() != string.Empty ? evtArgs["Update"].ToString() : "cancel";

                        if (update == "ok")
                            this.ProcessEdit(evtArgs["List"].ToString());
                        break;
                }             
            }
        }
        /// <summary>
        /// Callbacks share the postback routing, then the base class continues its own callback
        /// handling.
        /// </summary>
        protected override void RaiseCallbackEvent(string eventArgument)
        {
            if (!eventArgument.StartsWith("{"))
            {
                ProcessClientEvent(eventArgument);
            }
            else
            {
                ProcessJSONClientEvent(eventArgument);
            }

            base.RaiseCallbackEvent(eventArgument);
        }
        /// <summary>
        /// The order matters: the hierarchy is rebuilt from the data source first, client
        /// properties are registered on it next, and selection is settled before the base class
        /// renders the response.
        /// </summary>
        protected override string GetCallbackResult()
        {
            //bind to datasource
            RecreateControlHierarchy();

            //Register Client Side Property to event sender 
            //otherwise it show error of null object
            RegisterClientSideProp();

            this.EnsureSelectionBeforeRender();

            return base.GetCallbackResult();
        }
        /// <summary>
        /// Names the client-side object type that the browser creates for this grid.
        /// </summary>
        protected override string GetClientInstanceTypeName()
        {
            return "SF_EssentialGridObject";
        }
        /// <summary>
        /// Builds the hierarchy and selection first so the serialized attributes, events and styles
        /// reflect the current state; without a DataSource the script is empty.
        /// </summary>
        protected override string GetClientObjectPropertySettingScript()
        {
            CreateControlHierarchy();
            EnsureSelectionBeforeRender();

            StringBuilder strBuilder = new StringBuilder();
            if (this.DataSource != null)
            {
                strBuilder.Append(this.GetAttributesAndEvents());
                strBuilder.Append(this.GetStyles());

                this.CreatePropertyInitingStartupScript(strBuilder, this.GetActualClientObjectId());
            }

            return strBuilder.ToString();
        }

        /// <summary>
        /// Serializes the Scripter attributes, events and ID list into script variables, then calls
        /// initializeCollection with them, so the three lists must stay index-aligned.
        /// </summary>
        private string GetAttributesAndEvents()
        {
            JavaScriptSerializer jss = new JavaScriptSerializer();

            string strObjectAndProps = "var attributes = " + jss.Serialize(Scripter.Attributes) + ";\r\n";
            strObjectAndProps += "var events = " + jss.Serialize(Scripter.Events) + ";\r\n";
            strObjectAndProps += "var objects = " + jss.Serialize(Scripter.IDList) + ";\r\n";

            strObjectAndProps += "\r\n        initializeCollection(objects, attributes, events);\r\n        ";

            return strObjectAndProps;
        }


        /// <summary>
        /// Builds the same style script as RegisterStyles but returns it for inclusion in the
        /// property-setting script.
        /// </summary>
        private string GetStyles()
        {
            JavaScriptSerializer jss = new JavaScriptSerializer();

            string strObjectAndProps = "var styles = " + jss.Serialize(Scripter.StyleAttributes) + ";\r\n";
            strObjectAndProps += "var stobjects = " + jss.Serialize(Scripter.IDList) + ";\r\n";

            strObjectAndProps += @"initializeStyles(stobjects, styles);";


            return strObjectAndProps;
        }

        /// <summary>
        /// Registers the style script as a startup script keyed by the control's ClientID, so each
        /// grid instance on a page gets its own entry.
        /// </summary>
        private void RegisterStyles()
        {
            JavaScriptSerializer jss = new JavaScriptSerializer();

            string strObjectAndProps = "var styles = " + jss.Serialize(Scripter.StyleAttributes) + ";\r\n";
            strObjectAndProps += "var stobjects = " + jss.Serialize(Scripter.IDList) + ";\r\n";

            strObjectAndProps += @"initializeStyles(stobjects, styles);";

            this.ggwrmWebResourceManager.RegisterStartupScript(this, "InitStyles" + this.ClientID, strObjectAndProps);
        }

        /// <summary>
        /// Lets other grid classes raise the covered-range query through this control's protected
        /// handler.
        /// </summary>
        internal void RaiseQueryCoveredRange(GridTableQueryCoveredRangeEventArgs e)
        {
            this.OnQueryCoveredRange(e);
        }
    }
}
