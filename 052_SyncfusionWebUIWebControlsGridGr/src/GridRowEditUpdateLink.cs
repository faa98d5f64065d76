/*
 * A web control placed in a templated grid cell renders row command links (Edit, Delete, Update or
 * Insert, Cancel, New) as anchors that post back to the control itself. On postback it raises a
 * Click event and then changes the grid's current table edit state. CreateChildControls runs
 * during OnInit. It walks up the parent chain to the enclosing GridCellTemplated and chooses links
 * from the grid's editing state and the kind of row. Render then outputs those links, or only a
 * separator when the row has no record. RaisePostBackEvent finds the cell the same way, maps the
 * command string back, fires Click with the row and record, and then calls BeginEdit, CancelEdit,
 * EndEdit or a delete.
 */
#region Imports

using System;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using Syncfusion.Grouping;
using Syncfusion.Web.UI.WebControls.Grid.Grouping;
using System.ComponentModel;
using System.Drawing.Design;
using Syncfusion.Web.UI.HTML;

#endregion

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	[ToolboxData("<{0}:GridRowEditUpdateLink runat=server></{0}:GridRowEditUpdateLink>"),
		System.Drawing.ToolboxBitmap(typeof(GridRowEditUpdateLink), "ToolboxIcons.GridRowEditUpdateLink.bmp")]
	public class GridRowEditUpdateLink : WebControl, IPostBackEventHandler
	{

		#region Declarations
		/// <summary>
		/// These strings are the postback arguments: CreateLinkByType sends them and
		/// RaisePostBackEvent switches on the same constants. Insert and Update share the update
		/// string, and Edit and NewRecord share the edit string.
		/// </summary>
		private const string c_sEditRecordClientFunction = "START_EDIT";
		private const string c_sDeleteRecordClientFunction = "DELETE_RECORD";
		private const string c_sUpdateRecordClientFunction = "UPDATE_RECORD";
		private const string c_sCancelEditClientFunction = "CANCEL_EDIT";
		/// <summary>
		/// A non-breaking space placed after links, and also written on its own when the row is
		/// skipped.
		/// </summary>
		private const string c_sLinkButtonsSeparator = "&nbsp;";
		
		/// <summary>
		/// Set by CreateChildControls when the enclosing cell's row has no record; Render then
		/// writes only the separator instead of the child links.
		/// </summary>
		private bool m_bShouldNotRender;
		#endregion

		#region Control Properties

		[System.ComponentModel.Category("Behavior"), 
			System.ComponentModel.DefaultValue(true), 
			System.ComponentModel.Browsable(true),
			System.ComponentModel.Description("Specify whether to show Edit link button.")]
		public bool ShowEditLink
		{
			get
			{
				return m_bShowEditLink;
			}
			set
			{
				m_bShowEditLink = value;
			}
		}
		private bool m_bShowEditLink = true;

		[System.ComponentModel.Category("Behavior"), 
		System.ComponentModel.DefaultValue(true), 
		System.ComponentModel.Browsable(true),
		System.ComponentModel.Description("Specify whether to show Delete link button.")]
		public bool ShowDeleteLink
		{
			get
			{
				return m_bShowDeleteLink;
			}
			set
			{
				m_bShowDeleteLink = value;
			}
		}
		private bool m_bShowDeleteLink = true;

		[System.ComponentModel.Category("Behavior"), 
		System.ComponentModel.DefaultValue("Edit"), 
		System.ComponentModel.Browsable(true),
		System.ComponentModel.Description("Specify text to display on Edit link button.")]
		public string EditLinkText
		{
			get
			{
				return m_sEditLinkText;
			}
			set
			{
				m_sEditLinkText = value;
			}
		}
		private string m_sEditLinkText = "Edit";

		[System.ComponentModel.Category("Appearance"), 
		System.ComponentModel.DefaultValue("Delete"), 
		System.ComponentModel.Browsable(true),
		System.ComponentModel.Description("Specify text to display on Delete link button.")]
		public string DeleteLinkText
		{
			get
			{
				return m_sDeleteLinkText;
			}
			set
			{
				m_sDeleteLinkText = value;
			}
		}
		private string m_sDeleteLinkText = "Delete";

		[System.ComponentModel.Category("Appearance"), 
		System.ComponentModel.DefaultValue("Insert"), 
		System.ComponentModel.Browsable(true),
		System.ComponentModel.Description("Specify text to display on Insert link button.")]
		public string InsertLinkText
		{
			get
			{
				return m_sInsertLinkText;
			}
			set
			{
				m_sInsertLinkText = value;
			}
		}
		private string m_sInsertLinkText = "Insert";

		[System.ComponentModel.Category("Appearance"), 
		System.ComponentModel.DefaultValue("New"), 
		System.ComponentModel.Browsable(true),
		System.ComponentModel.Description("Specify text to display on New link button.")]
		public string NewRecordLinkText
		{
			get
			{
				return m_sNewRecordLinkText;
			}
			set
			{
				m_sNewRecordLinkText = value;
			}
		}
		private string m_sNewRecordLinkText = "New";

		[System.ComponentModel.Category("Appearance"), 
		System.ComponentModel.DefaultValue("Update"), 
		System.ComponentModel.Browsable(true),
		System.ComponentModel.Description("Specify text to display on Update link button.")]
		public string UpdateLinkText
		{
			get
			{
				return m_sUpdateLinkText;
			}
			set
			{
				m_sUpdateLinkText = value;
			}
		}
		private string m_sUpdateLinkText = "Update";

		[System.ComponentModel.Category("Appearance"), 
		System.ComponentModel.DefaultValue("Cancel"), 
		System.ComponentModel.Browsable(true),
		System.ComponentModel.Description("Specify text to display on Cancel link button.")]
		public string CancelLinkText
		{
			get
			{
				return m_sCancelLinkText;
			}
			set
			{
				m_sCancelLinkText = value;
			}
		}
		private string m_sCancelLinkText = "Cancel";

		/// <summary>
		/// An empty image URL, the default, makes CreateLinkButton show the link text. Any other
		/// value shows a borderless image in place of the text, and the other five image URLs work
		/// the same way.
		/// </summary>
		[UrlProperty, 
		System.ComponentModel.Category("Appearance"),
		System.ComponentModel.Description("Specifies image Url for Edit link button.")]
		
		public string EditImageUrl
		{
			get
			{
				return m_sEditImageUrl;
			}
			set
			{
				m_sEditImageUrl = value;
			}
		}
		private string m_sEditImageUrl = string.Empty;

		[UrlProperty, 
		System.ComponentModel.Category("Appearance"),
		System.ComponentModel.Description("Specifies image Url for Delete link button.")]
		public string DeleteImageUrl
		{
			get
			{
				return m_sDeleteImageUrl;
			}
			set
			{
				m_sDeleteImageUrl = value;
			}
		}
		private string m_sDeleteImageUrl = string.Empty;

		[UrlProperty,
		System.ComponentModel.Category("Appearance"),
		System.ComponentModel.Description("Specifies image Url for Insert link button.")]
		public string InsertImageUrl
		{
			get
			{
				return m_sInsertImageUrl;
			}
			set
			{
				m_sInsertImageUrl = value;
			}
		}
		private string m_sInsertImageUrl = string.Empty;

		[UrlProperty, 
		System.ComponentModel.Category("Appearance"),
		System.ComponentModel.Description("Specifies image Url for New link button.")]
		public string NewRecordImageUrl
		{
			get
			{
				return m_sNewRecordImageUrl;
			}
			set
			{
				m_sNewRecordImageUrl = value;
			}
		}
		private string m_sNewRecordImageUrl = string.Empty;

		[UrlProperty,
		System.ComponentModel.Category("Appearance"),
		System.ComponentModel.Description("Specifies image Url for Update link button.")]
		public string UpdateImageUrl
		{
			get
			{
				return m_sUpdateImageUrl;
			}
			set
			{
				m_sUpdateImageUrl = value;
			}
		}
		private string m_sUpdateImageUrl = string.Empty;

		[UrlProperty, 
		System.ComponentModel.Category("Appearance"),
		System.ComponentModel.Description("Specifies image Url for Cancel link button.")]
		public string CancelImageUrl
		{
		    get
		    {
		        return m_sCancelImageUrl;
		    }
		    set
		    {
		        m_sCancelImageUrl = value;
		    }
		}
		private string m_sCancelImageUrl = string.Empty;

		/// <summary>
		/// While empty, no class name is set on the generated anchors.
		/// </summary>
		private string m_sLinkButtonCssClass = string.Empty;

		public string LinkButtonCssClass
		{
			get
			{
				return m_sLinkButtonCssClass;
			}
			set
			{
				m_sLinkButtonCssClass = value;
			}
		}
		#endregion

		#region Private Methods
		/// <summary>Use to add a regular HTML Separator element.</summary>
		private void AddSeparator()
		{
			// Added as a literal so it sits between anchors in the order they were added to
			// Controls.
			this.Controls.Add(new LiteralControl(c_sLinkButtonsSeparator));
		}

		/// <summary>
		/// Picks the text, postback command string and image URL for one link kind, then builds the
		/// anchor. Insert posts the update command and NewRecord posts the edit command, so on
		/// postback they act as Update and Edit.
		/// </summary>
		private void CreateLinkByType(CommandLinkType ltType, string sClientObjectId)
		{
			string strLinkText = string.Empty;
			string strLinkCommand = string.Empty;
			string strLinkImageUrl = string.Empty;
		    switch (ltType)
		    {
		        case CommandLinkType.Edit:
                    strLinkText = EditLinkText;
                    strLinkCommand = c_sEditRecordClientFunction;
                    strLinkImageUrl = EditImageUrl;
		            break;
		        case CommandLinkType.Delete:
                    strLinkText = DeleteLinkText;
                    strLinkCommand = c_sDeleteRecordClientFunction;
                    strLinkImageUrl = DeleteImageUrl;
		            break;
		        case CommandLinkType.Cancel:
                    strLinkText = CancelLinkText;
                    strLinkCommand = c_sCancelEditClientFunction;
                    strLinkImageUrl = CancelImageUrl;
		            break;
		        case CommandLinkType.Insert:
                    strLinkText = InsertLinkText;
                    strLinkCommand = c_sUpdateRecordClientFunction;
                    strLinkImageUrl = InsertImageUrl;
		            break;
		        case CommandLinkType.Update:
                    strLinkText = UpdateLinkText;
                    strLinkCommand = c_sUpdateRecordClientFunction;
                    strLinkImageUrl = UpdateImageUrl;
		            break;
		        case CommandLinkType.NewRecord:
                    strLinkText = NewRecordLinkText;
                    strLinkCommand = c_sEditRecordClientFunction;
                    strLinkImageUrl = NewRecordImageUrl;
		            break;
		    }
			CreateLinkButton(sClientObjectId, strLinkText, strLinkCommand, strLinkImageUrl);
		}

		private void CreateLinkButton(string sClientObjectId, string sLinkText, string sLinkCommand, string sLinkImageUrl)
		{
			HtmlAnchor lnkButton = new HtmlAnchor();
			if (sLinkImageUrl == string.Empty)
			{
				lnkButton.InnerText = sLinkText;
			}
			else
			{
				HtmlImage imgButton = new HtmlImage();
				imgButton.Src = sLinkImageUrl;
				lnkButton.Controls.Add(imgButton);
				imgButton.Style.Add(HtmlTextWriterStyle.BorderStyle, "none");
			}
			if (LinkButtonCssClass != string.Empty)
			{
				HtmlGenericControlEx.SetClassName(lnkButton, LinkButtonCssClass);
			}
			// GetPostBackEventReference builds a client script call that posts the form back
			// targeting this control with the command as the event argument. ASP.NET then routes
			// that postback to IPostBackEventHandler.RaisePostBackEvent.
			lnkButton.HRef = string.Format("javascript:{0};", Page.ClientScript.GetPostBackEventReference(this, sLinkCommand));
			this.Controls.Add(lnkButton);
		}
		#endregion

		protected override void OnInit(EventArgs e)
		{
			
			base.OnInit (e);
			// Forces the links to be built during Init, so they exist before load and postback
			// handling. It also means the placement error below is thrown as soon as the control
			// initializes.
			EnsureChildControls();

		}
		
		protected override void CreateChildControls()
		{
			base.CreateChildControls();
			Control oParent = (Control) this;
			// The type check is exact, so a class derived from GridCellTemplated would not stop
			// the walk and the result would be null.
			while (oParent != null && oParent.GetType() != typeof(GridCellTemplated))
			{
				oParent = oParent.Parent;
			}
			// Design-time path: with no cell above it, the control checks whether it is sited in a
			// NestedContainer owned by a GridGroupingControl. It then looks for a column whose
			// template text contains the control's name and has built no objects yet. On a match
			// it treats itself as the parent so default links render instead of the error. IndexOf
			// > 0 means a match at position 0 is not counted.
			if (oParent == null && this.Site != null && this.Site.Container is System.ComponentModel.NestedContainer &&
				(( (System.ComponentModel.NestedContainer) this.Site.Container).Owner as GridGroupingControl) != null)
			{
				GridGroupingControl oOwnerGrid = ((System.ComponentModel.NestedContainer)this.Site.Container).Owner as GridGroupingControl;
				foreach (GridColumnDescriptor oCurColumn in oOwnerGrid.TableDescriptor.Columns)
				{
				    if (oCurColumn.ItemTemplate != null && oCurColumn.ItemTemplate as FileLevelPageControlBuilder != null)
				    {
				        FileLevelPageControlBuilder templateBuilder = oCurColumn.ItemTemplate as FileLevelPageControlBuilder;
				        if (templateBuilder.Text.IndexOf("GridRowEditUpdateLink") > 0 && templateBuilder.BuiltObjects.Count == 0)
				        {
				            oParent = this;
				            break;
				        }
				    }
				}
			}

			// With neither a cell nor a designer match, a label filling the control is added
			// before the throw, defaulting the control to 284 by 60 pixels when no size is set.
			if (oParent == null)
			{
				string strErrorText = "An unhandled exception has occurred. To successfully complete the operation please create new unbound column in GridGroupingControl and place GridRowEditUpdateLink control into ItemTemplate of this column.";
				Label lbl = new Label();
				lbl.Text = strErrorText;
				lbl.BackColor = System.Drawing.Color.FromKnownColor( System.Drawing.KnownColor.Control );
				lbl.Style.Add(HtmlTextWriterStyle.TextAlign, "center");
				if (Width == Unit.Empty)
				{
					Width = Unit.Pixel(284);
				}
				if (Height == Unit.Empty)
				{
					Height = Unit.Pixel(60);
				}
				lbl.Width = Unit.Percentage(100);
				lbl.Height = Unit.Percentage(100);
				this.Controls.Add(lbl);
				throw new Exception(strErrorText);
			}
			GridGroupingControl grid = null;
			GridCellTemplated cell = null;
			string strClientObjectId = string.Empty;
			// Only a real cell sets cell, grid and the client id. In the designer fallback all
			// three stay empty, so the checks below fall through to the Edit/Delete branch.
			if (oParent is GridCellTemplated)
			{
				cell = oParent as GridCellTemplated;
				// Each build marks the hosting column descriptor read-only and not groupable, a
				// change made on the shared descriptor.
				cell.ColumnDescriptor.ReadOnly = true;
				cell.ColumnDescriptor.AllowGroupByColumn = false;
				grid = cell.GridControl;
				strClientObjectId = cell.ClientObjectId;
			}
			// A row with a null Record gets no links at all.
			if (grid != null && cell != null && cell.Row.Record == null)
			{
				m_bShouldNotRender = true;
				return;
			}
			// While the grid is editing, the current row shows Update, or Insert for the add-new
			// row, followed by Cancel, with a separator after each.
			if (grid != null && cell != null && grid.IsEditing && (cell.CurrentRow))
			{
				if (!(cell.IsAddNewRecordRow))
				{
					CreateLinkByType(CommandLinkType.Update, strClientObjectId);
				}
				else
				{
					CreateLinkByType(CommandLinkType.Insert, strClientObjectId);
				}
				AddSeparator();
				CreateLinkByType(CommandLinkType.Cancel, strClientObjectId);
				AddSeparator();
			}
			else
			{
				// Ordinary rows get Edit and Delete according to the Show flags. The separator
				// after the Edit slot is added even when ShowEditLink is false. For example,
				// ShowEditLink false and ShowDeleteLink true gives separator, Delete, separator.
				// An add-new row that is not being edited gets only New.
				if (cell == null || !cell.IsAddNewRecordRow)
				{
					if (ShowEditLink)
					{
						CreateLinkByType(CommandLinkType.Edit, strClientObjectId);
					}
					AddSeparator();
					if (ShowDeleteLink)
					{
						CreateLinkByType(CommandLinkType.Delete, strClientObjectId);
						AddSeparator();
					}
				}
				else
				{
					CreateLinkByType(CommandLinkType.NewRecord, strClientObjectId);
					AddSeparator();
				}
			}
		}


		protected override void Render(HtmlTextWriter writer)
		{
			// Skips all child controls and writes just the separator, so the cell is not left
			// empty.
			if (m_bShouldNotRender)
			{
				writer.Write(c_sLinkButtonsSeparator);
				return;
			}
			base.Render (writer);
		}

		#region Control Events
		/// <summary>
		/// A static key into each instance's Events list, shared by every instance.
		/// </summary>
		private static readonly object EventClick = new object();
		/// <summary>Occurs when user click on GridRowEditUpdateLink link button.</summary>
		public event System.EventHandler<GridRowEditUpdateEventArgs> Click
		{
			add
			{
				Events.AddHandler(EventClick, value);
			}
			remove
			{
				Events.RemoveHandler(EventClick, value);
			}
		}
    
		/// <summary>
		/// Dispatches the Click events to any handlers attached to this control.
		/// </summary>
        private void OnClick(GridRowEditUpdateEventArgs args)
		{
			// Events holds the combined delegate for the key, or null when no handler is attached.
			System.EventHandler<GridRowEditUpdateEventArgs> handler = (System.EventHandler<GridRowEditUpdateEventArgs>) Events[EventClick];
			if (handler != null) 
			{
				handler(this,args);
			}
		}
		#endregion


		/// <summary>
		/// Raises postback event when user clicks one of GridRowEditUpdateLink link buttons.
		/// </summary>
		/// <param name="eventArgument">
		/// Argument specified in GridRowEditUpdateLink.CreateLinkButton() call.
		/// </param>
		protected virtual void RaisePostBackEvent(string eventArgument)
		{
			string strClientFunction = eventArgument;
			Control oParent = (Control) this;
			// The cell is located again with the same exact-type walk. If none is found, as in the
			// designer fallback, the postback does nothing.
			while (oParent != null && oParent.GetType() != typeof(GridCellTemplated))
			{
				oParent = oParent.Parent;
			}
			if (oParent != null)
			{
				GridGroupingControl grid = ((GridCellTemplated)oParent).grid;
				switch (strClientFunction)
				{
					case c_sEditRecordClientFunction:
					{
                        // Click fires before the grid state changes, so handlers see the row and
                        // record as they were. The casts assume the cell's parent is a GridRow and
                        // its DataItem is a Record; otherwise they throw InvalidCastException.
                        OnClick(new GridRowEditUpdateEventArgs(CommandLinkType.Edit.ToString(),(GridRow)oParent.Parent,(Record)((IDataItemContainer)oParent).DataItem));
						grid.CurrentTable.BeginEdit();
						break;
					}
					case c_sCancelEditClientFunction:
					{
                        OnClick(new GridRowEditUpdateEventArgs(CommandLinkType.Cancel.ToString(), (GridRow)oParent.Parent, (Record)((IDataItemContainer)oParent).DataItem));
						grid.CurrentTable.CancelEdit();
						break;
					}
					case c_sDeleteRecordClientFunction:
					{
                        OnClick(new GridRowEditUpdateEventArgs(CommandLinkType.Delete.ToString(), (GridRow)oParent.Parent, (Record)((IDataItemContainer)oParent).DataItem));
						// Deletion acts on the table's CurrentRecord rather than the record passed
						// in the event args. When there is no current record, nothing is deleted
						// even though Click has already fired.
						if (grid.CurrentTable.CurrentRecord != null)
						{
							if (grid.CurrentTable.CurrentRecordManager != null)
							{
                                // With a DataSourceID set, the record manager performs the delete.
                                // Without one, or without a manager, the record deletes itself.
                                if (!string.IsNullOrEmpty(grid.DataSourceID))
								{
                                grid.CurrentTable.CurrentRecordManager.DeleteCurrentRecord();
								}
								else
								{
									grid.CurrentTable.CurrentRecord.Delete();
								}
							}
							else
							{
								grid.CurrentTable.CurrentRecord.Delete();
							}
						}
						break;
					}
					case c_sUpdateRecordClientFunction:
					{
                        OnClick(new GridRowEditUpdateEventArgs(CommandLinkType.Update.ToString(), (GridRow)oParent.Parent, (Record)((IDataItemContainer)oParent).DataItem));
						// The Update and Insert links both post the update command, so EndEdit
						// commits both an edited row and a new row.
						grid.CurrentTable.EndEdit();
						break;
					}
				}
			}
		}

        /// <summary>
        /// The explicit interface member forwards to the protected virtual method so derived
        /// controls can override the handling.
        /// </summary>
        void IPostBackEventHandler.RaisePostBackEvent(string eventArgument)
		{
			this.RaisePostBackEvent(eventArgument);
		}
	}

	/// <summary>
	/// Click payload: the command name as CommandLinkType.ToString(), the GridRow holding the cell,
	/// and the cell's data item as a Record.
	/// </summary>
	public class GridRowEditUpdateEventArgs : System.EventArgs
	{
		private string _commandLinkType;

		public string CommandLinkType
		{
			get { return _commandLinkType; }
		}

		private GridRow _currentRow;

		public GridRow CurrentGridRow
		{
			get { return _currentRow; }
		}
		private Record _currentRecord;

		public Record CurrentRecord
		{
			get { return _currentRecord; }
		}

		public GridRowEditUpdateEventArgs(string commandLinkType, GridRow currentRow, Record currentRecord)
		{
			_commandLinkType	= commandLinkType;
			_currentRecord = currentRecord;
			_currentRow = currentRow;
		}
	}
}
