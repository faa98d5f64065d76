/*
 * Connects the grid to ASP.NET data sources and to client-side behaviour. Column filter choices
 * from the grid become record filters on the column's table descriptor. The filter-text and
 * row-drop events, and the pager contract, are raised through the control's Events list.
 * UpdateHelper sends edited, new and deleted DataRowView rows to a DataSourceView: it raises a
 * cancellable event before each operation, keeps the operation's values in fields until the view's
 * callback raises the matching after-event, then accepts or rejects the row's changes.
 * SourceListDataSource maps table names to data source control IDs on the page. TableWithColGroups
 * renders the grid table and registers the Excel-edit client script through ScriptManager.
 */
#region Using Directives
using System.Collections.Generic;
using System;


using System.Collections;
using System.Collections.Specialized;
using System.Data;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Security.Permissions;

using Syncfusion.Grouping;
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Web.Shared;
using System.Xml.Serialization;
using Syncfusion.Web.UI.WebControls.Shared.Common;

using Syncfusion.Web.UI.WebControls.Shared;




#endregion

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    #region GridGroupingControl

    public partial class GridGroupingControl :
        CallbackDataBoundControl,
        Syncfusion.Web.UI.WebControls.Shared.Common.IAutoFormat,
        IPagingContainer,
        IPageableItemContainer,
		IImagePropertiesOwner,
		IPropertiesCollectionOwner,
		IOptionsOwner,
		ITableEventsTarget,
        IPostBackEventHandler, 
        ICustomTypeDescriptor, IScriptProviderService

    {
        #region EventKeys

        /// <summary>
        /// Private keys for the control's Events list. Lookups compare them by reference only, so
        /// each event needs its own instance; two events sharing a key would share handlers.
        /// </summary>
        private static readonly object EventBarCreated				  = new object();
        private static readonly object EventBarDataBound              = new object();
        private static readonly object EventPageSizeChanging          = new object();
        private static readonly object EventRowDataBound              = new object();
        private static readonly object EventBarButtonItemClicked      = new object();
		private static readonly object EventTemplateCommand           = new object();

		/// <summary>
		/// Fixed string names, one per bar-button action. Any code or script that refers to one by
		/// its text must use exactly this spelling.
		/// </summary>
		internal static readonly string ProcNameBBFirst                = "OnBBFirstCl";
		internal static readonly string ProcNameBBPrevPage             = "OnBBPrevPageCl";
		internal static readonly string ProcNameBBPrev                 = "OnBBPrevCl";
		internal static readonly string ProcNameBBChangePageSize       = "OnBBChPSCl";
        internal static readonly string ProcNameBBChangePageSizeEditKeyPress = "OnEChPgSzKPrs";
		internal static readonly string ProcNameBBNext                 = "OnBBNextCl";
		internal static readonly string ProcNameBBNextPage             = "OnBBNextPageCl";
		internal static readonly string ProcNameBBLast                 = "OnBBLastCl";
		internal static readonly string ProcNameBBEdit                 = "OnBBEditCl";
		internal static readonly string ProcNameBBDel                  = "OnBBDelCl";
		internal static readonly string ProcNameBBPrint                = "OnBBPrintCl";
		internal static readonly string ProcNameBBRefresh              = "OnBBRefreshCl";
		internal static readonly string ProcNameBBOk                   = "OnBBOkCl";
		internal static readonly string ProcNameBBCancel               = "OnBBCancelCl";
		internal static readonly string ProcNameBBGoToPage             = "OnBBGoToPageCl";
        internal static readonly string ProcNameBBGoToPageEditKeyPress = "OnEGoToPgKPrs";
		internal static readonly string ProcNameBBPageIndex            = "OnBBGoToPageIndCl";
        internal static readonly string ProcNameBBSelectPage           = "OnBBSelPgCh";
        internal static readonly string ProcNameBBCustom               = "OnBBCustom";

        /// <summary>
        /// More event-list keys. FilterTextKey backs FilterTextChanged and DragDropKey backs
        /// OnRowsDropped, both declared below.
        /// </summary>
        private static readonly object EventTotalRowCountAvailable    = new object();
		private static readonly object EventOnDemandDataSource        = new object();
		private static readonly object EventOnDemandTotalRowCount     = new object();
		private static readonly object FilterTextKey                  = new object();
        private static readonly object DragDropKey = new object();

        #endregion

        ////////////////////////////////////////////////////////////////////////////////
        #region Support for Filters

        // Text to match as typed inside a LIKE pattern: quotes are doubled and the LIKE wildcards and
        // brackets bracketed.
        private static string LikeText(string text)
        {
            // The regex wraps each of [, ], * and % in brackets, and the quote replacement then
            // doubles single quotes. Example: O'B% becomes O''B[%].
            return System.Text.RegularExpressions.Regex.Replace(text, @"[\[\]*%]", "[$0]").Replace("'", "''");
        }

        /// <summary>
        /// Applies one filter choice to a column. It reuses the column's existing
        /// RecordFilterDescriptor, or makes a new one named after the column. It then adds one
        /// condition chosen by filterType and puts the descriptor in the table descriptor's
        /// RecordFilters.
        /// </summary>
        private void ProcessFilters(string filterType, string filterString, GridColumnDescriptor column)
        {
            RecordFilterDescriptor recordFilter = null;
            
            // Add a New Filter if one doesn't exist for the column or else return existing
            if (column.TableDescriptor.RecordFilters.Contains(column.Name))
                recordFilter = column.TableDescriptor.RecordFilters[column.Name];
            else
                recordFilter = new RecordFilterDescriptor(column.Name);
           
            // If there's no filtering or clear applied remove from table Descriptor else run the switch
            if (filterType == "NoFilter" || filterString == "Clear")
            {
                // NoFilter, or the filter text Clear, removes the column's whole descriptor,
                // including any earlier conditions, and returns before any condition is added.
                if (column.TableDescriptor.RecordFilters.Contains(column.Name))
                    column.TableDescriptor.RecordFilters.Remove(column.Name);

                return;
            }
            else
            {
                // Each comparison case adds filterString with the matching FilterCompareOperator.
                // A filterType that matches no case adds no condition.
                switch (filterType)
                {

                    case "Equals":
                        recordFilter.Conditions.Add(FilterCompareOperator.Equals, filterString);
                        break;
                    case "NotEquals":
                        recordFilter.Conditions.Add(FilterCompareOperator.NotEquals, filterString);
                        break;
                    case "GreaterThan":
                        recordFilter.Conditions.Add(FilterCompareOperator.GreaterThan, filterString);
                        break;
                    case "GreaterThanOrEqualTo":
                        recordFilter.Conditions.Add(FilterCompareOperator.GreaterThanOrEqualTo, filterString);
                        break;
                    case "LessThan":
                        recordFilter.Conditions.Add(FilterCompareOperator.LessThan, filterString);
                        break;
                    case "LessThanOrEqualTo":
                        recordFilter.Conditions.Add(FilterCompareOperator.LessThanOrEqualTo, filterString);
                        break;
                    case "Like":
                        recordFilter.Conditions.Add(FilterCompareOperator.Like, filterString);
                        break;
                    case "Match":
                        recordFilter.Conditions.Add(FilterCompareOperator.Match, filterString);
                        break;
                        // Handle Custom Filter
                    case "ActiveFilter":
                        // ActiveFilter builds a starts-with LIKE expression from the filter text as typed.
                        recordFilter.Expression = string.Format("[{0}] LIKE '{1}*'", column.Name, LikeText(filterString));
                        // The name matches column.Name, which the Contains lookup at the top uses.
                        // Example: column Name with text Ab gives [Name] LIKE 'Ab*'. The trailing
                        // * is the only unescaped wildcard, so the text matches only as a prefix.
                        recordFilter.Name = column.Name;
                        break;
                }

                // Registers the descriptor under the column's name, so the next call for this
                // column finds it through Contains.
                column.TableDescriptor.RecordFilters.Add(recordFilter);
            }
        }

        #endregion

        #region Support for Filter Text Handling
        /// <summary>
        /// Occurs when the filter text changes.
        /// </summary>
        public event EventHandler<FilterTextChangedEventArgs> FilterTextChanged
        {
            add { base.Events.AddHandler(GridGroupingControl.FilterTextKey, value); }
            remove { base.Events.RemoveHandler(GridGroupingControl.FilterTextKey, value); }
        }
        /// <summary>
        /// Calls every FilterTextChanged handler with the same args and returns the Cancel flag
        /// they leave. With no handler, the flag comes back as the caller set it.
        /// </summary>
        private bool RaiseOnFilterTextChangedEvent(FilterTextChangedEventArgs args)
        {
            EventHandler<FilterTextChangedEventArgs> eh = (EventHandler<FilterTextChangedEventArgs>)base.Events[GridGroupingControl.FilterTextKey];
            if (eh != null)
                eh(this, args);

            return args.Cancel;
        }
        #endregion

        #region Support for Drag and Drop event

        /// <summary>
        /// Occurs when dragged records are dropped.
        /// </summary>
        public event EventHandler<GridDragDropEventArgs> OnRowsDropped
        {
            add { base.Events.AddHandler(GridGroupingControl.DragDropKey, value); }
            remove { base.Events.RemoveHandler(GridGroupingControl.DragDropKey, value); }
        }
        /// <summary>
        /// Calls every OnRowsDropped handler. It returns nothing, so handlers can only read
        /// DraggedItems and TargetHtmlElementId.
        /// </summary>
        private void RaiseOnRowsDropped(GridDragDropEventArgs args)
        {
            
            EventHandler<GridDragDropEventArgs> eh = (EventHandler<GridDragDropEventArgs>)base.Events[GridGroupingControl.DragDropKey];
            if (eh != null)
                eh(this, args);
        }
        #endregion

        ////////////////////////////////////////////////////////////////////////////////
        #region IPageableItemContainer Members

        int IPageableItemContainer.MaximumRows
        {
            // The pager's page length is the grid's PageSize.
            get { return this.PageSize; }
        }
        
        /// <summary>
        /// Turns a pager's row window into the grid's one-based CurrentPage and PageSize. Example:
        /// startRowIndex 40 with maximumRows 20 gives pageIndex 2 and CurrentPage 3.
        /// </summary>
        void IPageableItemContainer.SetPageProperties(int startRowIndex, int maximumRows, bool databind)
        {
            // maximumRows must be non-zero. Integer division truncates, so any start row inside a
            // page maps to that page; 45 with 20 also gives pageIndex 2.
            int pageIndex = startRowIndex / maximumRows;

            PageSize = maximumRows;  

            // CurrentPage is one-based and pageIndex is zero-based. If the page is unchanged, only
            // PageSize is updated.
            if (CurrentPage - 1 != pageIndex)
            {
                bool cancel = false;
                // Only with databind is RequestPageMove raised, and a handler can veto the move by
                // setting Cancel.
                if (databind)
                {
                    Syncfusion.Grouping.CurrentRecordContextChangeEventArgs args = new Syncfusion.Grouping.CurrentRecordContextChangeEventArgs(Syncfusion.Grouping.CurrentRecordAction.RequestPageMove, (Syncfusion.Grouping.Table)this.CurrentTable, this.CurrentTable.CurrentElement, true);
                    this.OnCurrentRecordContextChange(args);
                    cancel = ((System.ComponentModel.CancelEventArgs)args).Cancel;
                }
                if (!cancel)
                {
                    // After a move that was not cancelled, PageMoved is raised only when databind
                    // is true.
                    CurrentPage = pageIndex + 1;
                    if (databind)
                    {
                        Syncfusion.Grouping.CurrentRecordContextChangeEventArgs args = new Syncfusion.Grouping.CurrentRecordContextChangeEventArgs(Syncfusion.Grouping.CurrentRecordAction.PageMoved, (Syncfusion.Grouping.Table)this.CurrentTable, this.CurrentTable.CurrentElement, true);
                        this.OnCurrentRecordContextChange(args);
                    }
                }
                // The rebinding request happens even when the move was cancelled, as long as the
                // page differed and databind is true.
                if (databind)
                    RequiresDataBinding = true;

            }


        }

        int IPageableItemContainer.StartRowIndex
        {
            // The inverse of SetPageProperties: PageSize 20 and CurrentPage 3 give 20 * 2 = 40.
            get { return this.PageSize * (this.CurrentPage - 1); }
        }

        event EventHandler<PageEventArgs> IPageableItemContainer.TotalRowCountAvailable
        {
            add { base.Events.AddHandler(GridGroupingControl.EventPageableTotalRowCountAvailable, value); }
            remove { base.Events.RemoveHandler(GridGroupingControl.EventPageableTotalRowCountAvailable, value); }
        }

        /// <summary>
        /// Raises TotalRowCountAvailable for an attached pager. Nothing happens when no handler is
        /// registered.
        /// </summary>
        protected virtual void OnPageableContainerTotalRowCountAvailable(PageEventArgs e)
        {
            EventHandler<PageEventArgs> eh = (EventHandler<PageEventArgs>)base.Events[GridGroupingControl.EventPageableTotalRowCountAvailable];
            if (eh != null)
                eh(this, e);
        }


        /// <summary>
        /// Declared after the accessors that use it. Static field initializers run before any
        /// member of the class is used, so the accessors always see an initialized key.
        /// </summary>
        private static readonly object EventPageableTotalRowCountAvailable = new object();


        #endregion

        ////////////////////////////////////////////////////////////////////////////////
        #region Data handling

        private class UpdateHelper : Syncfusion.Grouping.IRecordUpdateHelper
		{
			/// <summary>
			/// Owning grid. Every data-source lookup, and every before and after event for update,
			/// add and delete, goes through it.
			/// </summary>
			private GridGroupingControl ggc;

			/// <summary>
			/// Values of the pending update, kept between view.Update and HandleSaveCallback so the
			/// Updated event can report them. The callback sets them back to null.
			/// </summary>
			private IOrderedDictionary updateKeys;
			private IOrderedDictionary updateNewValues;
			private IOrderedDictionary updateOldValues;

			/// <summary>
			/// Set to the row index when a delete starts. HandleDeleteCallback resets it to -1 on
			/// success, and DeleteRecord checks it after Delete returns.
			/// </summary>
			private int deletedRowIndex;
			private IOrderedDictionary deleteKeys;
			private IOrderedDictionary deleteValues;

			/// <summary>
			/// addedValues carries the insert's values to HandleAddCallback. addSuccessful is set
			/// only by that callback and tells AddRecord whether to keep the new row.
			/// </summary>
			private IOrderedDictionary addedValues;
			private bool addSuccessful;
        
			/// <summary>
			/// Name of the grid's current table. Lookups are keyed by this name, not by the table
			/// passed to the helper's methods.
			/// </summary>
			private string tName
			{
                get
                {
                    return ggc.CurrentTable.TableDescriptor.Name;
                }
			}

			public UpdateHelper(GridGroupingControl ggc)
			{
				this.ggc = ggc;
			}

			/// <summary>
			/// Saving is possible only for a DataRowView. The grid must also be bound by
			/// DataSourceID, or the current table must be registered in the grid's or the engine's
			/// SourceListSet.
			/// </summary>
			public bool CanSaveRecord(object item)
			{
				return (ggc.IsBoundUsingDataSourceID || ggc.SourceListSet.Contains(tName) || ggc.Engine.SourceListSet.Contains(tName)) && (item is DataRowView);
			}

			/// <summary>
			/// Sends an edited DataRowView to a DataSourceView. Primary-key columns go into Keys.
			/// Every other column goes into NewValues, taken from the current version, and
			/// OldValues, taken from the Original version.
			/// </summary>
			public void SaveRecord(object item, Syncfusion.Grouping.Table table)
			{
				if (item is DataRowView)
				{
					DataRowView drv = item as DataRowView;

					// Rows not in edit state are ignored, so a new row or an unchanged row is
					// never sent through Update.
					if (drv.IsEdit)
					{
						DataSourceView view = GetDSV();
						if (view == null)
							throw new HttpException("GridGroupingControl returned invalid value in GetData method.");

						// The event's row index is the row's position in its DataTable.Rows, not
						// in the filtered or sorted view.
						GridDataSourceControlRowUpdateEventArgs e = new GridDataSourceControlRowUpdateEventArgs(drv.DataView.Table.Rows.IndexOf(drv.Row));

						
						GridTable curTable = (object)table as GridTable;
						foreach (DataColumn dc in drv.DataView.Table.Columns)
						{
							// Key columns are left out of the value dictionaries, so a key column
							// appears only in Keys.
							if (!curTable.TableDescriptor.PrimaryKeyColumns.Contains(dc.ColumnName))
							{
								e.NewValues.Add(dc.ColumnName, drv[dc.ColumnName]);
								e.OldValues.Add(dc.ColumnName, drv.Row[dc.ColumnName, DataRowVersion.Original]);
							}
						}

						// Key values come from the row's default version, which for an edited row
						// is the current value.
						foreach (Syncfusion.Grouping.SortColumnDescriptor column in table.TableDescriptor.PrimaryKeyColumns)
						{
							e.Keys.Add(column.Name, drv.Row[column.Name]);
						}

						// Handlers can change the dictionaries in e or cancel the update. Whatever
						// they leave in Keys, NewValues and OldValues is what gets sent.
						ggc.OnDataSourceControlRowUpdating(e);
						if (!e.Cancel)
						{
							updateKeys = e.Keys;
							updateOldValues = e.OldValues;
							updateNewValues = e.NewValues;

							// The flag is saved and restored around Update, so the update leaves
							// RequiresDataBinding as it found it.
							bool requiresDataBinding = ggc.RequiresDataBinding;
							view.Update(
								updateKeys,
								updateNewValues,
								updateOldValues,
								new DataSourceViewOperationCallback(HandleSaveCallback));
							// Makes the saved values the row's Original version. A later edit's
							// OldValues then compare against what was just stored.
							drv.Row.AcceptChanges();
							ggc.RequiresDataBinding = requiresDataBinding;
						}
						else
						{
							// A cancelled update restores the row's Original values in the grid.
							drv.Row.RejectChanges();
						}
					}
				}
			}

			/// <summary>
			/// Runs when the view finishes an update. It reports the stored dictionaries through
			/// the Updated event and then releases them.
			/// </summary>
			private bool HandleSaveCallback(int affectedRows, Exception ex)
			{
				GridDataSourceControlRowUpdatedEventArgs e = new GridDataSourceControlRowUpdatedEventArgs(
					affectedRows, ex);

				e.SetKeys(updateKeys);
				e.SetOldValues(updateOldValues);
				e.SetNewValues(updateNewValues);

				ggc.OnDataSourceControlRowUpdated(e);

				updateKeys = null;
				updateOldValues = null;
				updateNewValues = null;

				// For a DataSourceViewOperationCallback, false means the exception was not
				// handled, and the view rethrows it. A handler sets ExceptionHandled to suppress
				// that.
				if (ex != null && e.ExceptionHandled == false)
					return false;

				return true;
			}

			/// <summary>
			/// Sends a new DataRowView to the grid's DataSourceView through Insert. Every column
			/// goes into NewValues. The row is kept only if the insert callback reports success.
			/// </summary>
			public void AddRecord(object item, Syncfusion.Grouping.Table table)
			{
				if (item is DataRowView)
				{
					DataRowView drv = item as DataRowView;

					if (drv.IsNew)
					{
						DataSourceView view = ggc.GetData();
						if (view == null)
							throw new HttpException("GridGroupingControl returned invalid value in GetData method.");

						GridDataSourceControlRowAddingEventArgs e = new GridDataSourceControlRowAddingEventArgs();

						foreach (DataColumn dc in drv.DataView.Table.Columns)
						{
							object val = drv[dc.ColumnName];
							// A DBNull DateTime is passed as null. Any other DBNull value is
							// passed unchanged.
							if (val == DBNull.Value && dc.DataType == typeof(DateTime))
								val = null;

							e.NewValues.Add(dc.ColumnName, val);
						}

						ggc.OnDataSourceControlRowAdding(e);

						// Cleared before the insert, so a cancelled insert or one whose callback
						// has not run is treated as failed.
						addSuccessful = false;

						if (!e.Cancel)
						{
							addedValues = e.NewValues;
							bool requiresDataBinding = ggc.RequiresDataBinding;
							view.Insert(e.NewValues,
								new DataSourceViewOperationCallback(HandleAddCallback));
							ggc.RequiresDataBinding = requiresDataBinding;
						}

						// The insert callback must run before Insert returns for the row to be
						// kept. Otherwise the new row's changes are rejected.
						if (!addSuccessful)
						{
							// RejectChanges is skipped for a detached row, which is not part of
							// any table.
							if (drv.Row.RowState != DataRowState.Detached)
								drv.Row.RejectChanges();
						}
						else
						{
							drv.EndEdit();
						}

                        // Reset so the next add starts in the failed state.
                        addSuccessful = false;						
					}
				}		
			}

			/// <summary>
			/// Reports the inserted values through the Added event, then releases them. Only a
			/// successful insert, or one whose exception a handler marked handled, sets
			/// addSuccessful.
			/// </summary>
			private bool HandleAddCallback(int affectedRows, Exception ex)
			{
				GridDataSourceControlRowAddedEventArgs e = new GridDataSourceControlRowAddedEventArgs(
					affectedRows, ex);

				e.SetNewValues(addedValues);
				ggc.OnDataSourceControlRowAdded(e);

				addedValues = null;
				if (ex != null && e.ExceptionHandled == false)
					return false;

				addSuccessful = true;
				return true;
			}
            

			/// <summary>
			/// Returns false to abort the current action when the delete is cancelled or has not
			/// completed. It returns true when the delete finished or the item is not a
			/// DataRowView.
			/// </summary>
			public bool DeleteRecord(object item, Syncfusion.Grouping.Table table)
			{
				if (item is DataRowView)
				{
					DataRowView drv = item as DataRowView;
					DataSourceView view = ggc.GetData();
					if (view == null)
						throw new HttpException("GridGroupingControl returned invalid value in GetData method.");

					int rowIndex = drv.Row.Table.Rows.IndexOf(drv.Row);
					GridDataSourceControlRowDeleteEventArgs e = new GridDataSourceControlRowDeleteEventArgs(rowIndex);

					foreach (Syncfusion.Grouping.SortColumnDescriptor column in table.TableDescriptor.PrimaryKeyColumns)
					{
						e.Keys.Add(column.Name, drv.Row[column.Name]);
					}

					// If the table descriptor lists no primary-key columns, the row is identified
					// by all of its values.
					bool supportsKeys = (e.Keys.Count != 0);

					foreach (DataColumn dc in drv.DataView.Table.Columns)
					{
						string name = dc.ColumnName;

						// only add column to values if supports key and 
						// do not contains key.
						if (!supportsKeys || !e.Keys.Contains(name))
							e.Values.Add(name, drv.Row[name, DataRowVersion.Original]);
					}

					// Handlers can change Keys and Values or cancel. A cancelled delete leaves the
					// row in place and returns false.
					ggc.OnDataSourceControlRowDeleting(e);

					if (!e.Cancel)
					{
						// Stored so HandleDeleteCallback can report Keys and Values and reset the
						// index to -1 to show completion.
						deletedRowIndex = rowIndex;
						deleteKeys = e.Keys;
						deleteValues = e.Values;

						bool requiresDataBinding = ggc.RequiresDataBinding;
						// With keys, Delete gets keys and old values. Without keys, the full set
						// of Original values is passed as both dictionaries, so the source matches
						// the row on every column.
						if (supportsKeys)
						{
							view.Delete(deleteKeys, deleteValues,
								new DataSourceViewOperationCallback(HandleDeleteCallback));
						}
						else
						{
							// enable new behavior for controls that do not support primary keys
							view.Delete(deleteValues, deleteValues,
								new DataSourceViewOperationCallback(HandleDeleteCallback));
						}
						ggc.RequiresDataBinding = requiresDataBinding;

						if (deletedRowIndex != -1)
						{
							// Callback was *not* called synchronously
							// abort current parsing action
							return false;
						}
					}
					else
					{
						// abort current parsing action
						return false;
					}
				}

				// Items that are not DataRowView fall through here without any data-source call.
				return true;
			}

			/// <summary>
			/// Reports the delete through the Deleted event and releases the dictionaries.
			/// deletedRowIndex returns to -1 only when there was no exception or a handler marked
			/// it handled.
			/// </summary>
			private bool HandleDeleteCallback(int affectedRows, Exception ex)
			{
				GridDataSourceControlRowDeletedEventArgs e = new GridDataSourceControlRowDeletedEventArgs(
					affectedRows, ex);
				e.SetKeys(deleteKeys);
				e.SetValues(deleteValues);

				ggc.OnDataSourceControlRowDeleted(e);

				deleteKeys = null;
				deleteValues = null;

				if (ex != null && e.ExceptionHandled == false)
					return false;

				deletedRowIndex = -1;
				return true;
			}

			private DataSourceView GetDSV()
			{
				// First check if we have a source for this table descriptor - if
				//     we do, we must use that source; if not, we check if the control
				//     is bound using DataSourceID, and return the DataSourceView from
				//	   that
				DataSourceView view = ggc.SourceListSet.GetDSV(tName);
                
				if (view != null)
					return view;

				return ggc.GetData();
			}
		}

		#endregion

        public delegate void BeforeRenderEventHandler(object sender, EventArgs e);
    }

    #endregion

    #region SourceListDataSource

    /// <summary>
    /// The SourceListDataSource extends the IDictionary collection class providing users with the list of tables and their corresponding source ids.
    /// It allows for addition, deletion etc of the different tables that are going to be a part of grid. This feature is really useful when the user has a different
    /// data sources (IList + IListSource type) that represent sibling tables (master, details or child tables) and is represented by the <see cref="GridTableDescriptor"/>
    /// </summary>
    public class SourceListDataSource : IDictionary
    {
        #region Variables

        /// <summary>
        /// Maps each table name to the ID of the data source control that feeds it.
        /// </summary>
        private Hashtable m_TableSource = new Hashtable();
        /// <summary>
        /// List produced by the most recent Select callback in Add. It is read right after Select
        /// returns.
        /// </summary>
        private IList m_list;
        private GridGroupingControl m_ggc;

        #endregion

        #region Constructor

        /// <summary>
        /// Constructor for SourceListDataSource class.
        /// </summary>
        /// <param name="ggc">GridGroupingControl Trying to Access SourceListDataSource</param>
        public SourceListDataSource(GridGroupingControl ggc)
        {
            // The grid is needed to find source controls on its Page and to reach the engine's
            // SourceListSet.
            if (ggc == null)
            {
                throw new ArgumentNullException("Can't set null value to ggc property.");
            }
            this.m_ggc = ggc;
        }

        #endregion

        #region Properties

        internal Hashtable TableSource
        {
            get { return m_TableSource; }
            set { m_TableSource = value; }
        }

        #endregion

        #region Functions

        /// <summary>
        /// Used to add a list to the SourceListDataSource collection.
        /// </summary>
        /// <param name="name">Name of the list to be added</param>
        /// <param name="source">ID of the data source control providing the data.</param>
        public void Add(string name, string source)
        {
            
            // Finds the data source control by ID on the grid's Page, selects its DefaultView, and
            // registers the resulting list with the grouping engine under name. The name and the
            // source ID are recorded only after a list was produced.
            Control ctrl = m_ggc.Page.FindControl(source);
            if (ctrl == null)
            {
                throw new Exception("DataSource not found.");
            }
            else
            {
                if (ctrl is IDataSource)
                {
                    IDataSource dataSourceControl = ctrl as IDataSource;
                    DataSourceView view = dataSourceControl.GetView("DefaultView");
                    // Select fills m_list through DSVSelect. For the check below to see the data,
                    // the control must call back before Select returns.
                    view.Select(DataSourceSelectArguments.Empty, new DataSourceViewSelectCallback(DSVSelect));
                    if (m_list != null)
                    {
                        // The engine receives the list itself. This dictionary keeps only the
                        // control ID, which GetDSV uses later to find the view for updates.
                        m_ggc.Engine.SourceListSet.Add(name, m_list);
                        m_TableSource.Add(name, source);
                    }
                    else
                    {
                        throw new ArgumentException("Error creating IList source from DataSource.");
                    }
                }
                else
                {
                    throw new ArgumentException("The source control don't implement IDataSource.");
                }
            }
        }

        /// <summary>
        /// Returns the DefaultView of the control registered for name. It returns null when the
        /// name is not registered or the control is not an IDataSource, and throws when the control
        /// ID is no longer on the page.
        /// </summary>
        public DataSourceView GetDSV(string name)
        {
            DataSourceView view = null;

            if (m_ggc.SourceListSet.Contains(name))
            {
                Control ctrl = m_ggc.Page.FindControl((string)(m_ggc.SourceListSet[name]));
                if (ctrl == null)
                {
                    throw new Exception("DataSource not found.");
                }
                else
                {
                    if (ctrl is IDataSource)
                    {
                        IDataSource dataSourceControl = ctrl as IDataSource;
                        view = dataSourceControl.GetView("DefaultView");
                    }
                }
            }

            return view;
        }

        /// <summary>
        /// A DataView is used directly as the engine's list. Any other result is wrapped in
        /// CollectionWrapper after being cast to ICollection.
        /// </summary>
        private void DSVSelect(IEnumerable coll)
        {
            if (coll is DataView)
            {
                this.m_list = coll as System.Data.DataView;
            }
            else
            {
                this.m_list = new CollectionWrapper(coll as ICollection);
            }
        }
        #region IDictionary Members
        /// <summary>
        /// Converts both arguments to strings and delegates to the string overload. A null key or
        /// value makes the call do nothing, without an exception.
        /// </summary>
        public void Add(object key, object value)
        {
            if (key != null && value != null)
            {
                this.Add(key.ToString(), value.ToString());
            }
        }

        /// <summary>
        /// Used to clear the list containing all the ILists and corresponding source tables
        /// </summary>
        public void Clear()
        {
            // Empties only the name-to-ID map. The lists already given to the engine's
            // SourceListSet are not touched here.
            this.m_TableSource.Clear();
        }

        /// <summary>
        /// Used to see if the given key is contained in the SourceListDataSource.
        /// </summary>
        /// <param name="key"></param>
        /// <returns>True if the key is present in the SourceListDataSource else false</returns>
        public bool Contains(object key)
        {
            return this.m_TableSource.Contains(key);
        }

        IDictionaryEnumerator IDictionary.GetEnumerator()
        {
            return this.m_TableSource.GetEnumerator();
        }

        /// <summary>
        /// Used to see if the SourceListDataSource is of fixed size or not.
        /// </summary>
        public bool IsFixedSize
        {
            get { return false; }
        }

        /// <summary>
        /// Used to see if the SourceListDataSource is read only or not.
        /// </summary>
        public bool IsReadOnly
        {
            get { return false; }
        }

        /// <summary>
        /// Gets the keys for the Table Sources in the SourceListDataSource
        /// </summary>
        public ICollection Keys
        {
            get { return this.m_TableSource.Keys; }
        }

        /// <summary>
        /// Used to Remove a table from from SourceListDataSource
        /// </summary>
        /// <param name="key"></param>
        public void Remove(object key)
        {
            // Removes only the name-to-ID entry. The engine's SourceListSet keeps the list added
            // for this name.
            this.m_TableSource.Remove(key);
        }

        /// <summary>
        /// Used to Get/Set Source Ids for Tables in the SourceListDataSource
        /// </summary>
        public ICollection Values
        {
            get { return this.m_TableSource.Values; }
        }

        public object this[object key]
        {
            get
            {
                return this.m_TableSource[key];
            }
            set
            {
                // Hashtable.Add throws ArgumentException for an existing key, so this setter
                // cannot replace an entry. It also stores the value without selecting data the way
                // Add does.
                this.m_TableSource.Add(key, value);
            }
        }

        #endregion

        #region ICollection Members

        /// <summary>
        /// Copies SourceListDataSource to an array.
        /// </summary>
        /// <param name="array"></param>
        /// <param name="index"></param>
        public void CopyTo(Array array, int index)
        {
            // Hashtable.CopyTo writes one DictionaryEntry per table name and source ID pair,
            // starting at index.
            this.m_TableSource.CopyTo(array, index);
        }

        /// <summary>
        /// Used to Get the count of the number of items in SourceListDataSource
        /// </summary>
        public int Count
        {
            get { return this.m_TableSource.Count; }
        }

        /// <summary>
        /// Used to see if the SourceListDataSource is synchronized.
        /// </summary>
        public bool IsSynchronized
        {
            get { return this.m_TableSource.IsSynchronized; }
        }

        /// <summary>
        /// Returns the Sync Object for the SourceListDataSource
        /// </summary>
        public object SyncRoot
        {
            get { return this.m_TableSource.SyncRoot; }
        }

        #endregion

        #region IEnumerable Members

        /// <summary>
        /// Returns the Enumerator for the SourceListDataSource.
        /// </summary>
        /// <returns>Enumerator</returns>

        public IEnumerator GetEnumerator()
        {
            return this.m_TableSource.GetEnumerator();
        }

        #endregion
        #endregion
    }
    #endregion

	#region TableWithColGroups 

	/// <summary>
	/// HTML table for the grid that can write a column group ahead of its rows. In Excel edit mode
	/// it also registers a client component through ScriptManager, and it supplies that component's
	/// script text on callbacks.
	/// </summary>
	internal class TableWithColGroups : System.Web.UI.WebControls.Table, IScriptControl, IScriptProviderService
	{
		#region Fields

		TableColGroup colGroup;
		GridGroupingControl gridControl;
		#endregion

		#region Constructors
		// Methods
		public TableWithColGroups(GridGroupingControl gridControl)
		{
			this.gridControl = gridControl;
			// In fixed layout, columns keep the widths they are given and overflowing cell content
			// is clipped instead of widening the table.
			if (this.gridControl.TableLayoutMode == TableLayoutMode.Fixed)
			{
				this.Style.Add(HtmlTextWriterStyle.Overflow, "hidden");
				this.Style.Add("table-layout", "fixed");
			}
		}

		#endregion
		#region Properties
		public TableColGroup ColGroup
		{
			get
			{
				return this.colGroup;
			}
			set
			{
				this.colGroup = value;
			}
		}
		#endregion

		#region Private Property
		private bool IsScriptManagerPresent
		{
			get
			{
				// True when the page hosts a ScriptManager. The registration steps below are
				// skipped without one.
				return ScriptManager.GetCurrent(this.Page) != null;
			}
		}
		#endregion

		#region Protected Methods
		protected override void OnPreRender(EventArgs e)
		{
			base.OnPreRender(e);

			// On postbacks and callbacks, child controls are created before rendering so their
			// events can be processed.
			if ((this.Page.IsPostBack) || (this.Page.IsCallback))
			{
				//Workaround of KB 815146 for the child control event not occur during the callback request when the button is in the DataRegion 
				this.EnsureChildControls();
			}

			// Registration with ScriptManager happens in PreRender, and descriptors are registered
			// in Render. Both steps use the same three conditions, so they always happen together.
			if (IsScriptManagerPresent  && !this.Page.IsCallback &&  gridControl.ExcelEditMode)
			{
				//  if a scriptmanager is present, use it to register the script descriptors.
				ScriptManager.GetCurrent(this.Page).RegisterScriptControl(this);
			}


		}

		protected override void Render(HtmlTextWriter writer)
		{
			base.Render(writer);

            // The descriptors are registered after the table markup is written, under the same
            // conditions as RegisterScriptControl in OnPreRender.
            if (IsScriptManagerPresent && !this.Page.IsCallback && gridControl.ExcelEditMode)
			{
				ScriptManager.GetCurrent(this.Page).RegisterScriptDescriptors(this);
			}

		}

		protected override void RenderContents(HtmlTextWriter writer)
		{
			// The column group is written before the rows, as HTML requires for a colgroup inside
			// a table.
			if (this.colGroup != null)
				this.colGroup.Render(writer);
			base.RenderContents(writer);
		}

		#endregion

		#region IScriptControl Members
		IEnumerable<ScriptDescriptor> IScriptControl.GetScriptDescriptors()
		{
			// One client component is bound to the grid's ClientID. It gets the grid ID, the edit
			// mode flag, an optional validation handler, and the cell types as a JSON string.
			ScriptControlDescriptor dscriptor = new ExcelEditDescriptor("Syncfusion.Web.UI.WebControls.Grid.Grouping.ExcelEditController", this.gridControl.ClientID);

			dscriptor.AddProperty("GridId", this.gridControl.ClientID);
			dscriptor.AddProperty("ExcelEditMode", this.gridControl.ExcelEditMode);

			// The validation event is added only when a client handler name is set. An empty name
			// adds nothing.
			if (gridControl.ClientSideOnCellValidate != "")
				dscriptor.AddEvent("OnCellValidate", gridControl.ClientSideOnCellValidate);

			System.Web.Script.Serialization.JavaScriptSerializer serializer = new System.Web.Script.Serialization.JavaScriptSerializer();
			// The collection is serialized into a single JSON string property, so the client
			// receives text it must parse itself.
			string cellTypesCollection = serializer.Serialize(this.gridControl.CellTypesCollection);
			
			dscriptor.AddProperty("CellTypeCollection", cellTypesCollection);
			
			return new ScriptDescriptor[] { dscriptor };
		}

		/// <summary>
		/// Yields the Excel-edit script's resource URL in Excel edit mode. Otherwise it yields a
		/// single null entry.
		/// </summary>
		IEnumerable<ScriptReference> IScriptControl.GetScriptReferences()
		{
			ScriptReference script;

			if (gridControl.ExcelEditMode)
			{
				script = new ScriptReference(this.GetScripts("EssentialGridExcelEdit.js"));
				yield return script;
			}
			else
			{
				yield return null;
			}
		}

        private string GetScripts(string resourceName)
        {
            // Builds the web resource URL from this assembly's embedded Scripts resources.
            // Example: EssentialGridExcelEdit.js resolves to the resource
            // Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources.Scripts.EssentialGridExcelEdit.js.
            string res = this.Page.ClientScript.GetWebResourceUrl(typeof(TableWithColGroups), "Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources.Scripts." + resourceName);

            return res;
        }

		#endregion

		#region Class ExcelEditDescriptor

		private class ExcelEditDescriptor : ScriptControlDescriptor
		{
			public ExcelEditDescriptor(string type, string elementID)
				: base(type, elementID)
			{
			}

			/// <summary>
			/// Exposes the descriptor's protected GetScript text, which is the client code that
			/// creates the component.
			/// </summary>
			public string GetRegisteredScripts()
			{
				string script = this.GetScript();

				return script;
			}
		}
		#endregion



		#region IScriptProviderService Members
		/// <summary>
		/// Tells the grid that a refresh must send this table's script again.
		/// </summary>
		bool IScriptProviderService.RefreshNeedsScript
		{
			get
			{
				return true;
			}
		}

		/// <summary>
		/// Used on callbacks, where ScriptManager registration is skipped. It returns the
		/// component-creation script text directly.
		/// </summary>
		string IScriptProviderService.GetCallbackResultScript()
		{
			string scripts = "";

			IEnumerable<ScriptDescriptor> scriptDescriptors = (this as IScriptControl).GetScriptDescriptors();
			if (scriptDescriptors != null)
			{
				// The cast holds because GetScriptDescriptors returns only ExcelEditDescriptor
				// instances.
				foreach (ExcelEditDescriptor desc in scriptDescriptors)
				{
					scripts += desc.GetRegisteredScripts();
				}
			}
			return scripts;
		}

		#endregion
	}

	#endregion
	
	#region TableColGroup

	internal class TableColGroup
	{
		private ArrayList cols = new ArrayList();

		public ArrayList Cols
		{
			get
			{
				return this.cols;
			}
		}

		public void Render(HtmlTextWriter writer)
		{
		}
	}
	#endregion

	#region TableColGroupCol

	/// <summary>
	/// One col element of a column group. A width of -1 means no width is set.
	/// </summary>
	internal class TableColGroupCol
	{
		private int width = -1;

		public TableColGroupCol(int width)
		{
			this.width = width;
		}

		public void Render(HtmlTextWriter writer)
		{
			// Example: width 120 writes <col style="width:120px">. The default of -1 writes a
			// plain <col>.
			if (this.width != -1)
				writer.Write("<col style=\"width:{0}px\">", this.width.ToString());
			else
				writer.Write("<col>");
		}
	}
	#endregion

	#region GridColumnInfo

	/// <summary>
	/// A column's position, type text and optional name. Name stays empty when the two-argument
	/// constructor is used.
	/// </summary>
	internal class GridColumnInfo
	{
		public int index;
		public string Name = string.Empty;
		public string colType;

		public GridColumnInfo(int index, string colType)
		{
			this.index = index;
			this.colType = colType;
		}
		public GridColumnInfo(int index, string colType,string name)
			: this(index, colType)
		{
			this.Name=name;
		}
		public override string ToString()
		{
			// Example: index 3 with colType Text gives 3+Text. Name is not included.
			return index.ToString() + "+" + colType;
		}
	}

	#endregion

	#region GridDragDropEventArgs
	/// <summary>
	/// Represents the records being dragged and holds reference to the target html element id as well.
	/// </summary>
	public class GridDragDropEventArgs:EventArgs
	{
		/// <summary>
		/// The constructor stores the list reference it is given. DraggedItems returns that same
		/// list and has no setter.
		/// </summary>
		List<Record> recordsCollection;
		private string targetElementId;

		/// <summary>
		/// Specifies the Dragged Items in the Grid
		/// </summary>
		public List<Record> DraggedItems
		{
			get { return recordsCollection; }
			
		}

		public string TargetHtmlElementId
		{
			get { return targetElementId; }
			
		}

		public GridDragDropEventArgs(List<Record> recordsCollection, string targetElementId)
		{
			this.recordsCollection = recordsCollection;
			this.targetElementId = targetElementId;
		}
	}
	#endregion

	/// <summary>
	/// Base for grid table rows. It keeps a reference to the owning grid for derived row types.
	/// </summary>
	public class GridRowBase : TableRow
	{
		#region Protected Members
		protected GridGroupingControl grid;
		#endregion

		#region Constructor
		public GridRowBase(GridGroupingControl grid)
		{
			this.grid = grid;
		}
		#endregion
	}
}
