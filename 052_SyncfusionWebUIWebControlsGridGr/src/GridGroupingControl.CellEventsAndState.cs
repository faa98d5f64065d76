/*
 * Extends GridGroupingControl with its event plumbing, designer notification and postback state
 * handling. Most events keep their handlers in the control's Events list under a key, and a
 * protected virtual On method looks the handler up and invokes it; public Raise methods let
 * outside code reach those protected methods. Changes to descriptors and option objects are routed
 * to NotifyDesignerOfChanges, which forwards them to an attached designer if one is set. The Save
 * methods walk the table and its related tables and pack sort order, grouping, column order and
 * widths, selection and expansion into plain object arrays keyed by table or element keys from
 * Utils. The Load methods resolve those keys and replay the values. LoadRowStates also applies
 * selection changes and the current row posted in request fields named after RenderID.
 */
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	#region Namespaces

	using System.Windows.Forms;
	using System.Web;
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Data;
	using System.Web.UI;
	using Syncfusion.Web.UI.WebControls.Shared.Common;
	using System.Web.UI.WebControls;

	using Syncfusion.Grouping;
	using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
	using Syncfusion.Windows.Forms.Grid;
	using Syncfusion.Styles;

	#endregion

	public partial class GridGroupingControl: CallbackDataBoundControl, IAutoFormat, IPagingContainer, IPageableItemContainer, IImagePropertiesOwner,
		IPropertiesCollectionOwner, IOptionsOwner, IPostBackEventHandler, ICustomTypeDescriptor, ITableEventsTarget, IScriptProviderService
	{
		/// <summary>
		/// Raises the <see cref="QueryCoveredRange"/> event for <see cref="GridTableQueryCoveredRangeEventHandler"/> event arguments <paramref name="e"/>. Cancelable
		/// </summary>
		protected virtual void OnQueryCoveredRange(GridTableQueryCoveredRangeEventArgs e)
		{
			// Handlers are invoked in subscription order with the same argument object, so one
			// handler sees covered-range values set by an earlier one.
			if(QueryCoveredRange != null)
				QueryCoveredRange(this, e);
		}

		/// <summary>
		/// Lets you setup covered ranges (in other words merge cells). <seealso cref="GridRangeInfo"/>
		/// </summary>
		[
		Category("Look and Feel"),
		Description("Lets you setup covered ranges (in other words merge cells).")
		]
		public event GridTableQueryCoveredRangeEventHandler QueryCoveredRange;

		internal void RaiseRecordValueChanging(RecordValueChangingEventArgs e)
		{
		}

		internal void RaiseRecordValueChanged(RecordValueChangedEventArgs e)
		{
		}

		internal void RaiseQueryCustomSummary(GridQueryCustomSummaryEventArgs e)
		{
		}

		internal void RaiseQueryRecordMeetsFilterCriteria(QueryRecordMeetsFilterCriteriaEventArgs e)
		{
		}

		/// <summary>
		/// Occurs before the page size changes. Cancelable.
		/// </summary>
		[
		Category("User Action"),
		Description("Occurs before the page size changes. Cancelable.")
		]
		public event PageSizeEventHandler PageSizeChanging
		{
			// Handlers are stored in the control's Events list under the EventPageSizeChanging key
			// rather than in a delegate field, and OnPageSizeChanging reads them back from the
			// same key.
			add
			{
				Events.AddHandler(EventPageSizeChanging, value);
			}
			remove
			{
				Events.RemoveHandler(EventPageSizeChanging, value);
			}
		}

		/// <summary>
		/// Override this and/or call base.OnPageSizeChanging on your implementation to receive notifications about the <b>PageSize</b> event of the Grid control.
		/// </summary>
		protected virtual void OnPageSizeChanging(ref PageSizeEventArgs e)
		{
			// The lookup yields null when no handler was added under the key, and the check below
			// then makes the call a no-op. e is passed by ref but is not reassigned here, so only
			// changes handlers make to its properties reach the caller.
			PageSizeEventHandler handler = (PageSizeEventHandler) Events[EventPageSizeChanging];
			if (handler != null) 
				handler(this, e);
		}

		/// <summary>
		/// Occurs when Data Is bound to a Row
		/// </summary>
		[
		Category("User Action"),
		Description("Occurs when Data Is bound to a Row")
		]
		public event RowDataBoundEventHandler RowDataBound
		{
			add
			{
				Events.AddHandler(EventRowDataBound, value);
			}
			remove
			{
				Events.RemoveHandler(EventRowDataBound, value);
			}
		}

		/// <summary>
		/// Override this and/or call <see cref="GridGroupingControl.OnRowDataBound"/> on your implementation to receive notifications about the <b>RowDataBound</b> event of the control.
		/// </summary>
		protected virtual void OnRowDataBound(RowDataBoundEventArgs e)
		{
			// Same keyed lookup as the other events; a missing entry gives null and nothing is
			// raised.
			RowDataBoundEventHandler handler = (RowDataBoundEventHandler) Events[EventRowDataBound];
			if (handler != null) 
                handler(this, e);
 

		}

		/// <summary>
		/// Occurs when an ButtonBarRow is created within the grid control.
		/// </summary>
		[
		Category("Button Bars"),
		Description("Occurs when an ButtonBarRow is created within the grid control.")
		]
		public event BarEventHandler BarCreated
		{
			add
			{
				Events.AddHandler(EventBarCreated, value);
			}
			remove
			{
				Events.RemoveHandler(EventBarCreated, value);
			}
		}

		/// <summary>
		/// Override this and/or call base.OnBarCreated on your implementation to receive notifications about <see cref="BarCreated"/> event of the Grid control.
		/// </summary>
		protected virtual void OnBarCreated(BarEventArgs e)
		{
			BarEventHandler handler = (BarEventHandler) Events[EventBarCreated];
			if (handler != null) 
				handler(this, e);
		}

		/// <summary>
		/// Occurs when the user clicked on a bar button.
		/// </summary>
		[
		Category("Button Bars"),
		Description("Occurs when the user clicked on a bar button.")
		]
		public event BarButtonItemClickEventHandler BarButtonItemClicked
		{
			add
			{
				Events.AddHandler(EventBarButtonItemClicked, value);
			}
			remove
			{
				Events.RemoveHandler(EventBarButtonItemClicked, value);
			}
		}

		/// <summary>
		/// Override this and/or call base.OnBarButtonItemClicked on your implementation to receive notifications about <see cref="BarButtonItemClicked"/> event of the Grid control.
		/// </summary>
		protected virtual void OnBarButtonItemClicked(ButtonBarItemClickEventArgs e)
		{
			BarButtonItemClickEventHandler handler = (BarButtonItemClickEventHandler) Events[EventBarButtonItemClicked];
			if (handler != null) 
				handler(this, e);
		}

		///GridControl's BarDataBound event
		/// <summary>
		/// Notifies handlers that <see cref="GridTable"/> has application buttonbar rows bound to its data source
		/// </summary>
		[
		Description("Occurs after a ButtonBarRow is data bound."),
		Category("Button Bars")
		]
		public event BarEventHandler BarDataBound
		{
			add
			{
				Events.AddHandler(EventBarDataBound, value);
			}
			remove
			{
				Events.RemoveHandler(EventBarDataBound, value);
			}
		}

		/// <summary>
		/// Override this and/or call <see cref="OnBarDataBound"/> on your implementation to receive notifications about the <b>BarDataBound</b> event.
		/// </summary>
		protected virtual void OnBarDataBound(BarEventArgs e)
		{
			// BarCreated and BarDataBound share the BarEventHandler type but are stored under
			// separate keys, so handlers added to one are never called for the other.
			BarEventHandler handler = (BarEventHandler) Events[EventBarDataBound];
			if (handler != null) 
				handler(this, e);
		}

		/// <summary>
		/// Serial property changes reach the designer along the same path as descriptor and option
		/// changes.
		/// </summary>
		internal void OnSerialPropertiesChanged()
		{
			NotifyDesignerOfChanges();
		}

		/// <summary>
		/// Occurs when a button is clicked in a template within the grid control.
		/// </summary>
		[
		Category("Template Action"),
		Description("Occurs when a button is clicked in a template within the grid control.")
		]
		public event TemplateCommandEventHandler TemplateCommand
		{
			add
			{
				Events.AddHandler(EventTemplateCommand, value);
			}
			remove
			{
				Events.RemoveHandler(EventTemplateCommand, value);
			}
		}

		/// <summary>
		/// Override this and/or call base.OnTemplateCommand on your implementation to receive notifications about <see cref="TemplateCommand"/> event of the Grid control.
		/// </summary>
		protected virtual void OnTemplateCommand(TemplateCommandEventArgs e)
		{
			TemplateCommandEventHandler handler = (TemplateCommandEventHandler) Events[EventTemplateCommand];
			if (handler != null) 
				handler(this, e);
		}
		
		/// <summary>
		/// Occurs for each cell before it gets rendered. Good place to customize the contents of the cell.
		/// </summary>
		[Category("Data"), Description("Occurs for each cell before it gets rendered. Good place to customize the contents of the cell.")]
		public event GridTableCellStyleInfoEventHandler QueryCellStyleInfo;
		
		/// <summary>
		/// Raises the <see cref="QueryCellStyleInfo"/> event for <see cref="GridTableCellStyleInfoEventHandler"/> event arguments <paramref name="e"/>. Cancelable
		/// </summary>
		protected virtual void OnQueryCellStyleInfo(GridTableCellStyleInfoEventArgs e)
		{
			// Call custom event handler
			if (QueryCellStyleInfo != null)
				QueryCellStyleInfo(this, e);
		}

		/// <summary>
		/// InitEngine subscribes this to the engine, so every engine cell-style query passes
		/// through OnQueryCellStyleInfo, where overrides in derived controls and QueryCellStyleInfo
		/// handlers can change the style.
		/// </summary>
		private void engine_QueryCellStyleInfo(object sender, GridTableCellStyleInfoEventArgs e)
		{
			OnQueryCellStyleInfo(e);
		}

		/// <summary>
		/// Occurs each time the GridStyleInfo.Text is called to get the string that represents the underlying cell's value
		/// </summary>
		[Category("Data"), Description("Occurs each time the GridStyleInfo.Text is called to get the string that represents the underlying cell's value")]
		public event GridCellTextEventHandler QueryCellText;

		/// <summary>
		/// Raises the <see cref="QueryCellText"/> event for <see cref="GridCellTextEventArgs"/> event arguments <paramref name="e"/>. Cancelable
		/// </summary>
		protected virtual void OnQueryCellText(GridCellTextEventArgs e)
		{
			// Call custom event handler
			if (QueryCellText != null)
				QueryCellText(this, e);
		}

		[Syncfusion.Documentation.DocumentationExcludeAttribute]
		public void RaiseQueryCellText(GridCellTextEventArgs e)
		{
			// Public entry to the protected virtual method, so code outside the control still runs
			// any override in a derived control before the event handlers.
			OnQueryCellText(e);
		}

		/// <summary>
		/// Occurs each time the GridStyleInfo.Text is called to set the raw string that represents the underlying cell's value.
		/// </summary>
		[Category("Data"), Description("Occurs each time the GridStyleInfo.Text is called to set the raw string that represents the underlying cell's value.")]
		public event GridCellTextEventHandler SaveCellText;

		/// <summary>
		/// Raises the <see cref="SaveCellText"/> event for <see cref="GridCellTextEventArgs"/> event arguments <paramref name="e"/>. Cancelable
		/// </summary>
		protected virtual void OnSaveCellText(GridCellTextEventArgs e)
		{
			// Call custom event handler
			if (SaveCellText != null)
				SaveCellText(this, e);
		}

		[Syncfusion.Documentation.DocumentationExcludeAttribute]
		public void RaiseSaveCellText(GridCellTextEventArgs e)
		{
			OnSaveCellText(e);
		}
		
		/// <summary>
		/// Occurs each time the GridStyleInfo.FormattedText is called to get the string that represents the underlying cell's value
		/// </summary>
		[Category("Data"), Description("Occurs each time the GridStyleInfo.Text is called to get the string that represents the underlying cell's value")]
		public event GridCellTextEventHandler QueryCellFormattedText;
		
		/// <summary>
		/// Raises the <see cref="QueryCellFormattedText"/> event for <see cref="GridCellTextEventArgs"/> event arguments <paramref name="e"/>. Cancelable
		/// </summary>
		protected virtual void OnQueryCellFormattedText(GridCellTextEventArgs e)
		{
			// Call custom event handler
			if (QueryCellFormattedText != null)
				QueryCellFormattedText(this, e);
		}
		
		[Syncfusion.Documentation.DocumentationExcludeAttribute]
		public void RaiseQueryCellFormattedText(GridCellTextEventArgs e)
		{
			OnQueryCellFormattedText(e);
		}
		
		/// <summary>
		/// Raises the <see cref="ParseCommonFormats"/> event for <see cref="GridCellTextEventArgs"/> event arguments <paramref name="e"/>. Cancelable
		/// </summary>
		protected virtual void OnParseCommonFormats(GridCellTextEventArgs e)
		{
			// Call custom event handler
			if (ParseCommonFormats != null)
				ParseCommonFormats(this, e);
		}
		
		[Syncfusion.Documentation.DocumentationExcludeAttribute]
		public void RaiseParseCommonFormats(GridCellTextEventArgs e)
		{
			// ParseCommonFormats has no Events-list key; its handlers live in the event field
			// declared below.
			OnParseCommonFormats(e);
		}
		
		/// <summary>
		/// Occurs each time the GridStyleInfo.FormattedText is called to set the raw string that represents the underlying cell's value.
		/// </summary>
		[Category("Data"), Description("Occurs each time the GridStyleInfo.FormattedText is called to set the raw string that represents the underlying cell's value.")]
		public event GridCellTextEventHandler SaveCellFormattedText;

		/// <summary>
		/// Raises the <see cref="SaveCellFormattedText"/> event for <see cref="GridCellTextEventArgs"/> event arguments <paramref name="e"/>. Cancelable
		/// </summary>
		protected virtual void OnSaveCellFormattedText(GridCellTextEventArgs e)
		{
			// Call custom event handler
			if (SaveCellFormattedText != null)
				SaveCellFormattedText(this, e);
		}

		[Syncfusion.Documentation.DocumentationExcludeAttribute]
		public void RaiseSaveCellFormattedText(GridCellTextEventArgs e)
		{
			OnSaveCellFormattedText(e);
		}
		
		/// <summary>
		/// Handle this event to provide support for parsing the formatted string and convert it into the the underlying cell's value.
		/// </summary>
		[Category("Data"), Description("Handle this event to provide support for parsing the formatted string and convert it into the the underlying cell's value.")] 
		public event GridCellTextEventHandler ParseCommonFormats;
		
		

		/// <summary>
		/// Returns IsGrouped 
		/// </summary>
		private bool IsGrouped
		{
			get
			{
				// True only when the top-level group of Table has child groups; records sitting
				// directly in the top-level group do not count.
				if(this.Table.TopLevelGroup.Groups.Count > 0)
					return true;
				return false;
			}
		}

		private bool IsIndentCellShown(GridTable table)
		{
			// The result is cached per table in htIndentInfo. The computed bool is stored boxed,
			// so a false result is also cached, and only a missing entry, which reads as null,
			// triggers a new computation.
			if (htIndentInfo[table] == null)
				htIndentInfo[table] = _IsIndentCellShown(table);
			return (bool) htIndentInfo[table];
		}
		
		private bool _IsIndentCellShown(GridTable table)
		{
			// The indent cell is shown when the table has child groups or when any relation of its
			// descriptor is a master-details relation, because either case needs room for an
			// expand button.
			if(table.TopLevelGroup.Groups.Count > 0)
				return true;
			foreach(RelationDescriptor rd in table.TableDescriptor.Relations)
				if(rd.RelationKind == RelationKind.RelatedMasterDetails)
					return true;

			return false;
		}

		/// <summary>
		/// Initialize how grid must be updated.
		/// </summary>
		/// 
		protected virtual void InitEngine(GridEngine engine)
		{
			// Each change event below ends in NotifyDesignerOfChanges. Every call to InitEngine
			// adds one more handler to each of these events.
			this.TableDescriptor.PropertyChanged += new DescriptorPropertyChangedEventHandler(TableDescriptor_PropertyChanged);
			this.TableDescriptor.ItemPropertiesChanged += new EventHandler(TableDescriptor_ItemPropertiesChanged);
			this.TableOptions.Changed += new StyleChangedEventHandler(TableOptions_Changed);

			this.Appearance.Changed += new GridTableCellStyleInfoChangedEventHandler(Appearance_Changed);
			this.ChildGroupOptions.Changed += new StyleChangedEventHandler(ChildGroupOptions_Changed);
			this.NestedTableGroupOptions.Changed += new StyleChangedEventHandler(NestedTableGroupOptions_Changed);
			this.TopLevelGroupOptions.Changed += new StyleChangedEventHandler(TopLevelGroupOptions_Changed);

			// This routes engine cell-style queries to the control's own QueryCellStyleInfo event.
			engine.QueryCellStyleInfo += new GridTableCellStyleInfoEventHandler(this.engine_QueryCellStyleInfo);
		}

		private void EnsureEngineInit()
		{
			// The returned list is discarded; the call is made only for its effect on the engine.
			Engine.GetSourceList();
		}

		private void EnsureCurrentElement()
		{
			GridTable table = CurrentTable;
			// An empty table keeps a null current element.
			if(table.Records.Count == 0)
				return;
			if(table.CurrentElement == null)
			{
				// With no records directly in the top-level group, all records sit in child
				// groups, so the first child group becomes the current element.
				if(table.TopLevelGroup.Records.Count == 0)
				{
					table.CurrentElement = table.TopLevelGroup.Groups[0];
				}
				else
				{
					// Records sit directly in the top-level group; the first one becomes current
					// only when EnsureSelection is set, otherwise the current element stays null.
					if(EnsureSelection)
						table.TopLevelGroup.GetFirstRecord().SetCurrent();
				}
			}
		}

		private void EnsureCurrentElementVisible()
		{
			// Only the current element is scrolled into view, and only when
			// ensureCurrentRecordVisible is set; a null current element is skipped.
			if(ensureCurrentRecordVisible)
			{
				GridTable table = CurrentTable;
				if(table.CurrentElement != null)
				{
					table.ShowRecord(table.CurrentElement, false);
				}
			}
		}

		/// referemce to the web control designer
		internal GridGroupingWebControlDesigner ControlDesigner
		{
			// When no designer is set, NotifyDesignerOfChanges does nothing.
			get { return designer;}
			set { designer = value;}
		}

		/// <summary>
		/// The method is called from ControlDesigner when queryDesignerVerbs is  initially
		/// called to build the ActionList.
		/// </summary>
		internal void RefreshDesigner()
		{
			NotifyDesignerOfChanges();
		}

		private void TableDescriptor_PropertyChanged(object sender, DescriptorPropertyChangedEventArgs e)
		{
			NotifyDesignerOfChanges();
		}

		private void TableDescriptor_ItemPropertiesChanged(object sender, EventArgs e)
		{
			NotifyDesignerOfChanges();
		}

		private void TableOptions_Changed(object sender, Syncfusion.Styles.StyleChangedEventArgs e)
		{
			NotifyDesignerOfChanges();
		}

		private void Appearance_Changed(object sender, GridTableCellStyleInfoChangedEventArgs e)
		{
			NotifyDesignerOfChanges();
		}

		private void ChildGroupOptions_Changed(object sender, Syncfusion.Styles.StyleChangedEventArgs e)
		{
			NotifyDesignerOfChanges();
		}

		private void NestedTableGroupOptions_Changed(object sender, Syncfusion.Styles.StyleChangedEventArgs e)
		{
			NotifyDesignerOfChanges();
		}
		
		private void TopLevelGroupOptions_Changed(object sender, Syncfusion.Styles.StyleChangedEventArgs e)
		{
			NotifyDesignerOfChanges();
		}

		private void NotifyDesignerOfChanges()
		{
			// Every descriptor and option change handler ends here, so setting ControlDesigner is
			// enough to get all change notifications.
			if (ControlDesigner != null)
				ControlDesigner.NotifyChanges();
		}

		private void LoadSortColumnsInfo(ArrayList sortedInfoList)
		{
			// Each entry is an object[3] written by SaveSortColumnsInfo: the table key, the column
			// names, and the matching direction flags at the same indexes.
			foreach(object[] tableSortInfo in sortedInfoList)
			{
				string tableKey = tableSortInfo[0] as string;
				GridTable table = Utils.GetTableFromKey(tableKey, this.Table);
				object[] sortedColumns = tableSortInfo[1] as object[];
				object[] sortDirs = tableSortInfo[2] as object[];
				// Existing sort columns are cleared first, so replaying the saved list gives
				// exactly the saved order and no duplicates.
				table.TableDescriptor.SortedColumns.Clear();
				// A flag of 0 means descending and any other value ascending, matching
				// SaveSortColumnsInfo, which writes 1 for ascending and 0 otherwise.
				for(int i = 0; i < sortedColumns.Length; i++)
					if((int) sortDirs[i] == 0)
						table.TableDescriptor.SortedColumns.Add(sortedColumns[i] as string, ListSortDirection.Descending);
					else
						table.TableDescriptor.SortedColumns.Add(sortedColumns[i] as string, ListSortDirection.Ascending);

			}
		}
		
		private void LoadGroupedColumnsInfo(ArrayList groupedInfoList)
		{
			foreach(object[] tableGroupInfo in groupedInfoList)
			{
				string tableKey = tableGroupInfo[0] as string;
				GridTable table = Utils.GetTableFromKey(tableKey, this.Table);
				object[] groupedColumns = tableGroupInfo[1] as object[];
				object[] groupDirs = tableGroupInfo[2] as object[];
				table.TableDescriptor.GroupedColumns.Clear();
				// A false flag means ascending, mirroring SaveGroupedColumnsInfo, which stores
				// true for any direction other than ascending.
				for(int i = 0; i < groupedColumns.Length; i++)
					table.TableDescriptor.GroupedColumns.Add(groupedColumns[i] as string, ((bool) groupDirs[i]) ==  false ? ListSortDirection.Ascending : ListSortDirection.Descending);
			}
		}
		
		private void LoadSelectedRecords(ArrayList selRecsList)
		{
			foreach(string selRecKey in selRecsList)
			{
				Syncfusion.Grouping.Record record = Utils.GetTableElementFromKey(selRecKey, this.Table) as Syncfusion.Grouping.Record;
				// Keys that no longer resolve to a record are skipped, so records removed since
				// the save are ignored.
				if(record != null)
					record.SetSelected(true);
			}
		}
		
		private void LoadColumnsInfo(ArrayList colPosList)
		{
			foreach(object[] tableColInfo in colPosList)
			{
				string tableKey = tableColInfo[0] as string;
				GridTable table = Utils.GetTableFromKey(tableKey, this.Table);
				object[] colNames = tableColInfo[1] as object[];
				object[] colWidths = tableColInfo[2] as object[];
				for(int i = 0; i < colNames.Length; i++)
				{
					// Columns are put into the saved order one position at a time. For example,
					// saved [B, A] against current [A, B]: at i = 0, A is not B, so B is found at
					// 1 and moved to 0, giving [B, A]; at i = 1, A already matches.
					if(table.TableDescriptor.Columns[i].Name != (string) colNames[i])
					{
						int colIndex = table.TableDescriptor.Columns.Find(colNames[i] as string);
						if(colIndex != -1)
							table.TableDescriptor.Columns.Move(colIndex, i);
					}
					// The width goes to whatever column now sits at position i, including when the
					// saved name was not found and nothing was moved.
					table.TableDescriptor.Columns[i].Width = (int) colWidths[i];
				}
			}
		}
		
		private void SaveSortColumnsInfo(ArrayList resultList, GridTable table)
		{
			if(table.TableDescriptor.SortedColumns.Count > 0)
			{
				object[] tableSortInfo = new object[3];
				object[] sortedColumns = new object[table.TableDescriptor.SortedColumns.Count];
				object[] sortDirInfo = new object[table.TableDescriptor.SortedColumns.Count];
				// The index starts at -1 and is increased before each use, so slot 0 holds the
				// first sorted column in the collection's own order.
				int i = -1;
				foreach(SortColumnDescriptor col in table.TableDescriptor.SortedColumns)
				{
					i++;
					sortedColumns[i] = col.Name;
					sortDirInfo[i] = col.SortDirection == ListSortDirection.Ascending ? 1 : 0;
				}
				tableSortInfo[0] = Utils.GetTableKey(table);
				tableSortInfo[1] = sortedColumns;
				tableSortInfo[2] = sortDirInfo;
				resultList.Add(tableSortInfo);
			}
			// Sort info is gathered from every related table, not only master-details ones, each
			// adding its own entry with its own table key.
			foreach(Syncfusion.Grouping.Table childTable in table.RelatedTables)
				SaveSortColumnsInfo(resultList, (GridTable) childTable);
		}
		
		private void SaveGroupedColumnsInfo(ArrayList resultList, GridTable table)
		{
			if(table.TableDescriptor.GroupedColumns.Count > 0)
			{
				object[] tableGroupInfo = new object[3];
				object[] groupedColumns = new object[table.TableDescriptor.GroupedColumns.Count];
				object[] groupDirInfo = new object[table.TableDescriptor.GroupedColumns.Count];
				int i = -1;
				foreach(SortColumnDescriptor col in table.TableDescriptor.GroupedColumns)
				{
					i++;
					groupedColumns[i] = col.Name;
					// Stores true when the direction is not ascending; LoadGroupedColumnsInfo
					// turns true back into descending.
					groupDirInfo[i] = col.SortDirection != ListSortDirection.Ascending;
				}
				tableGroupInfo[0] = Utils.GetTableKey(table);
				tableGroupInfo[1] = groupedColumns;
				tableGroupInfo[2] = groupDirInfo;
				resultList.Add(tableGroupInfo);
			}
			// Unlike sort and column info, grouping recurses only into master-details relations,
			// looking up each child table by relation name.
			foreach(Syncfusion.Grouping.RelationDescriptor relDesc in table.TableDescriptor.Relations)
			{
				if(relDesc.RelationKind == RelationKind.RelatedMasterDetails)
				{
					SaveGroupedColumnsInfo(resultList, table.RelatedTables[relDesc.Name] as GridTable);
				}
			}
		}
		
		private void SaveSelectedRecordsInfo(ArrayList resultList, GridTable table)
		{
			foreach(SelectedRecord selRec in table.SelectedRecords)
			{
				// Only element keys are stored, which LoadSelectedRecords resolves back to records
				// against Table.
				resultList.Add(Utils.GetTableElementKey(selRec.Record));
			}
			foreach(Syncfusion.Grouping.RelationDescriptor relDesc in table.TableDescriptor.Relations)
			{
				if(relDesc.RelationKind == RelationKind.RelatedMasterDetails)
				{
					// Selection is collected through master-details child tables only, so the
					// result is a flat list of keys across all levels.
					SaveSelectedRecordsInfo(resultList, table.RelatedTables[relDesc.Name] as GridTable);
				}
			}
		}
		
		private void SaveColumnsInfo(ArrayList resultList, GridTable table)
		{
			if(table.TableDescriptor.Columns.Count > 0)
			{
				object[] tableColInfo = new object[3];
				object[] columns = new object[table.TableDescriptor.Columns.Count];
				object[] colWidInfo = new object[table.TableDescriptor.Columns.Count];
				int i = -1;
				foreach(GridColumnDescriptor colDesc in table.TableDescriptor.Columns)
				{
					i++;
					columns[i] = colDesc.Name;
					// Widths are stored unconverted; LoadColumnsInfo casts them back with (int).
					colWidInfo[i] = colDesc.Width;
				}
				tableColInfo[0] = Utils.GetTableKey(table);
				tableColInfo[1] = columns;
				tableColInfo[2] = colWidInfo;
				resultList.Add(tableColInfo);
			}
			foreach(Syncfusion.Grouping.Table childTable in table.RelatedTables)
				SaveColumnsInfo(resultList, (GridTable) childTable);
		}

		private object SaveRowStates()
		{
			// Layout: slot 0 holds the expanded state from GetExpandedState, slot 1 the editing
			// flag, and slot 2 the selected record keys or null.
			object[] rowStateInfo = new object[3]; 
			rowStateInfo[0] = this.GetExpandedState();
			rowStateInfo[1] = this.IsEditing;
			// Selection is saved only when not editing, and slot 2 stays null when nothing is
			// selected, which LoadRowStates uses to skip restoring it.
			if(!this.IsEditing)
			{
				ArrayList selRecList = new ArrayList();
				this.SaveSelectedRecordsInfo(selRecList, this.Table);
				if(selRecList.Count > 0)
				{
					object[] selRecordsIds = new object[selRecList.Count];
					selRecList.CopyTo(selRecordsIds);
					rowStateInfo[2] = selRecordsIds;
				}
			}
			return rowStateInfo;
		}
		
		private void LoadRowStates(object incomingRowStates)
		{
			object[] incomingRowStateInfo = incomingRowStates as object[];
			
			// Expansion is restored before the current row, edit state and selection.
			if(incomingRowStateInfo!=null && incomingRowStateInfo.Length > 0)
			{
				object incomingExpandedState = incomingRowStateInfo[0] as object; 
				this.SetExpandedState(incomingExpandedState);
			}
			
			LoadCurrentRow();

			// Editing resumes on CurrentTable after LoadCurrentRow has set the current element
			// from the posted field.
			if((bool)incomingRowStateInfo[1])
			{
				CurrentTable.BeginEdit();
			}

			// The saved selection is applied first; the posted SelectedRows and UnSelectedRows
			// fields below then adjust it.
			if(incomingRowStateInfo[2] != null)
			{
				object[] incomingSelectedRecords = incomingRowStateInfo[2] as object[];
				ArrayList incomingSelASecs = new ArrayList(incomingSelectedRecords);
				LoadSelectedRecords(incomingSelASecs);
			}
            
			// Client-side selection changes arrive as semicolon-separated element ids in fields
			// named RenderID plus SelectedRows and RenderID plus UnSelectedRows. They are applied
			// only when not editing and only when the SelectedRows field is present.
			if(!this.IsEditing && this.Page.Request.Params[this.RenderID + "SelectedRows"] != null)
			{
				string selectedIndices = this.Page.Request.Params[this.RenderID + "SelectedRows"].ToString();
				string[] selectedIndicesArray = null;
				if(selectedIndices != "")
                    selectedIndicesArray = selectedIndices.Split(';');

				string unSelectedIndices = this.Page.Request.Params[this.RenderID + "UnSelectedRows"].ToString();
				string[] unSelectedIndicesArray = null;
				// An asterisk in UnSelectedRows means clear every selection; any other non-empty
				// value is a list of ids to deselect.
				if(unSelectedIndices != "" && unSelectedIndices != "*")
					unSelectedIndicesArray = unSelectedIndices.Split(';');
				
				// Deselection runs before selection, so an id listed in both fields ends selected.
				if(unSelectedIndicesArray != null)
				{
					foreach(string unRowID in unSelectedIndicesArray)
					{
						Syncfusion.Grouping.Record record = Utils.GetTableElement(unRowID, this.Table) as Syncfusion.Grouping.Record;
						if(record != null)
							record.SetSelected(false);
					}
				}
				else if(unSelectedIndices == "*")
				{
					ClearAllSelectedRecords();
				}
				

				// Ids that do not resolve to a record are skipped.
				if(selectedIndicesArray != null)
				{
					foreach(string onrowid in selectedIndicesArray)
					{
						Syncfusion.Grouping.Record record = Grid.Grouping.Utils.GetTableElement(onrowid, this.Table) as Syncfusion.Grouping.Record;
						if(record != null)
							record.SetSelected(true);
					}
				}
			}
		}

		private void LoadHiddenColumnStates()
		{
			// The posted value is a comma-separated list of entries, each colon-separated; index 1
			// holds a column name and index 2 a state word.
			if(this.Page.Request.Params[this.RenderID + "HiddenColState"] != null && this.Page.Request.Params[this.RenderID + "HiddenColState"] != "")
			{
				string hiddenColState = this.Page.Request.Params[this.RenderID + "HiddenColState"].ToString();
				string[] hiddenColList = hiddenColState.Split(',');
				foreach(string hiddenCol in hiddenColList)
				{
					if (hiddenCol != "")
					{
						string[] strArr = hiddenCol.Split(':');
						// Only entries whose state is added have an effect: the named column is
						// removed from VisibleColumns. Index 0 of the entry is not read.
						if(strArr[2] == "added")
						{
							for(int i = 0; i < this.TableDescriptor.VisibleColumns.Count; i++)
							{
								if(TableDescriptor.VisibleColumns[i].Name == strArr[1])
								{
									string aName = this.TableDescriptor.VisibleColumns[i].Name;
									// Loop ends after the first visible column with the matching
									// name, so a name is removed at most once per entry.
									if(!this.TableDescriptor.VisibleColumns.Contains(aName)) break;
									this.TableDescriptor.VisibleColumns.Remove(aName);
									break;
								}
							}							
						}

					}
 
				}
				
			}
		}

		private void LoadCurrentRow()
		{
			// The posted id in the RenderID plus CurrentRow field is resolved against Table; an
			// empty or missing field, or an id that no longer resolves, leaves the current element
			// unchanged.
			if(this.Page.Request.Params[this.RenderID + "CurrentRow"] != null && this.Page.Request.Params[this.RenderID + "CurrentRow"]!="")
			{
				object currentRow = Utils.GetTableElement(this.Page.Request.Params[this.RenderID + "CurrentRow"].ToString(), this.Table) as object;
				if(currentRow != null)
				{
					this.SetCurrentElement(currentRow as Syncfusion.Grouping.Element);
				}
			}
		}

		private void ClearAllSelectedRecords()
		{
			this.Table.SelectedRecords.Clear();
			// Clears only Table and its direct related tables; deeper nested tables are not
			// visited.
			foreach(GridTable childTable in this.Table.RelatedTables)
			{
				childTable.SelectedRecords.Clear();
			}
		}

		#region GetExpandedState, SetExpandedState and related routines...

		private object GetExpandedState()
		{
			object[] expState = new object[2];
			
			ArrayList expandedElemArr = new ArrayList();
			ArrayList collapsedElemArr = new ArrayList();
			// The walk starts at the top-level group and sorts every collapsible group and every
			// record with nested tables into an expanded list or a collapsed list.
			this.GetExpandedStateOfElement(this.Table.TopLevelGroup, expandedElemArr, collapsedElemArr, 1);
			// Only the shorter list is stored, with a flag saying which one it is. For example, 2
			// expanded and 5 collapsed elements give true plus the 2 expanded ids; 6 expanded and
			// 3 collapsed give false plus the 3 collapsed ids. A tie stores the expanded list.
			if(expandedElemArr.Count <= collapsedElemArr.Count)
			{
				expState[0] = true;
				expState[1] = this.GetElementIdsList(expandedElemArr);
			}
			else
			{
				expState[0] = false;
				expState[1] = this.GetElementIdsList(collapsedElemArr);
			}				
			return expState;
		}
		
		private void GetExpandedStateOfElement(object element, ArrayList expandedList, ArrayList collapsedList, int recursionLevel)
		{
			if(element is Syncfusion.Grouping.Group)
			{
				Syncfusion.Grouping.Group grpElement = element as Syncfusion.Grouping.Group;
				// Expanded groups are recorded only if collapsible, while collapsed groups are
				// always recorded.
				if(grpElement.IsExpanded)
				{
					if(grpElement.IsCollapsible)
						expandedList.Add(grpElement);
				}
				else
				{
					collapsedList.Add(grpElement);
				}
				// Children of a collapsed group are not visited, so their state is not saved.
				// Groups with child groups recurse into those; otherwise the group's records are
				// visited.
				if(grpElement.IsExpanded)
				{
					if(grpElement.Groups.Count > 0)
					{
						foreach(Syncfusion.Grouping.Group grpChild in grpElement.Groups)
						{
							GetExpandedStateOfElement(grpChild, expandedList, collapsedList, recursionLevel + 1);
						}
					}
					else
					{
						foreach(Syncfusion.Grouping.Record rec in grpElement.Records)
						{
							GetExpandedStateOfElement(rec, expandedList, collapsedList, recursionLevel + 1);
						}
					}
				}
			}
			else if(element is Syncfusion.Grouping.Record)
			{
				Syncfusion.Grouping.Record recElement = element as Syncfusion.Grouping.Record;
				// Records count only when they have nested tables, since only those can be
				// expanded.
				if(recElement.NestedTables.Count > 0)
				{
					if(recElement.IsExpanded)
						expandedList.Add(recElement);
					else
						collapsedList.Add(recElement);


					if(recElement.IsExpanded)
					{
						foreach(NestedTable nt in recElement.NestedTables)
						{
							if(nt.ChildTable != null)
							{
								// The parent table's FilteredChildTable is pointed at this child
								// table for the nested walk and put back afterwards, so the walk
								// leaves that setting as it was.
								Syncfusion.Grouping.ChildTable oriChildTable = nt.ChildTable.ParentTable.FilteredChildTable;
								nt.ChildTable.ParentTable.FilteredChildTable = nt.ChildTable;
								GetExpandedStateOfElement(nt.ChildTable, expandedList, collapsedList, recursionLevel + 1);
								nt.ChildTable.ParentTable.FilteredChildTable = oriChildTable;
							}
						}
					}
				}
			}
		}
		
		private void SetExpandedState(object incomingExpandedState)
		{
			object[] expStateArr = incomingExpandedState as object[];
			if(expStateArr != null && expStateArr.Length == 2)
			{
				// True means the stored ids are the expanded elements; false means they are the
				// collapsed ones.
				bool flag = (bool) expStateArr[0];
				
				// As we will pass only collapsed or expanded list and not both, it is necessary to collapse or expand all records before changing states.
				if(flag)
				{
					// Only one list is saved, so everything is first reset to the opposite state,
					// then the listed ids are switched to the flag value. The false argument is
					// passed to each of these reset calls.
					this.Table.TopLevelGroup.CollapseAllGroups(false);
					this.Table.TopLevelGroup.CollapseAllRecords(false);
				}
				else
				{
					this.Table.TopLevelGroup.ExpandAllGroups(false);
					this.Table.TopLevelGroup.ExpandAllRecords(false);
				}
				
				object[] elemIds = expStateArr[1] as object[];
				object tableElem;
				foreach(string elemId in elemIds)
				{
					// Ids are resolved against CurrentTable; ids that no longer resolve are
					// skipped.
					tableElem = Utils.GetTableElementFromKey(elemId, this.CurrentTable);
					if(tableElem != null)
					{
						// Only groups and records have their expansion set; anything else the key
						// resolves to is left alone.
						if(tableElem is Syncfusion.Grouping.Group)
							(tableElem as Syncfusion.Grouping.Group).IsExpanded = flag;
						else if(tableElem as Syncfusion.Grouping.Record != null)
							(tableElem as Syncfusion.Grouping.Record).IsExpanded = flag;
					}
				}
			}
		}

		private object GetElementIdsList(ArrayList elementList)
		{
			object[] elemIds;
			elemIds = new object[elementList.Count];
			int j = -1;
			foreach(object elem in elementList)
			{
				j++;
				// Each key comes from Utils.GetTableElementKey and is stored in the same order as
				// the list.
				elemIds[j] = Utils.GetTableElementKey(elem);
			}
			return elemIds;
		}
		#endregion

		#region SaveOptionsState, LoadOptionsState and Related
		// Next two routines assume that each property available in the passed object returns a bool value exclusively.
		private long SaveOptionsState(object options)
		{
			// Each property's index in the GetProperties array is its bit position. For example,
			// with properties A, B and C valued true, false and true, the result is 1 + 4 = 5.
			// Save and load must see the same property order for the bits to map back correctly.
			long outState = 0;
			System.Reflection.PropertyInfo[] props = options.GetType().GetProperties();
			for(int i = 0; i < props.Length; i++)
			{
				// Every public property is read and cast to bool, so a property of any other type
				// makes the cast throw.
				bool val = (bool) props[i].GetValue(options, null);
				if(val)
					outState += (long) Math.Pow(2, i);
			}
			return outState;
		}
		
		private void LoadOptionsState(object options, long state)
		{
			System.Reflection.PropertyInfo[] props = options.GetType().GetProperties();
			for(int i = 0; i < props.Length; i++)
			{
				// Bit i set means property i becomes true. For example, state 5 sets properties 0
				// and 2 to true and all others to false.
				props[i].SetValue(options, (state & (long) Math.Pow(2, i)) == 0 ? false : true, null);
			}
		}

		#endregion

		public void LoadState(object savedState)
		{
			// Public entry for applying a previously saved state object through the control's own
			// LoadViewState.
			LoadViewState(savedState);
		}

	}

}
