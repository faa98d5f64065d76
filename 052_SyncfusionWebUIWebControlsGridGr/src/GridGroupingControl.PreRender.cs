/*
 * Runs the pre-render stage of the grouping grid web control and builds the browser-side script
 * that drives it. OnPreRender works in a fixed order: it clears the Scripter, resolves resources,
 * rebuilds the control tree, ensures a row is selected, registers client attributes and resources,
 * and only then calls the base. SaveControlValues and UpdateControlValues share the
 * uniqueIdPropNameVsPropValue map, so the save must run first: the update reads only what the save
 * recorded and then empties the map. CreateStartupScript creates the client grid object and sets
 * its properties. AddGridTablesScript and CreateClientFilterObject then add one client table
 * object, with filter JSON, for each entry in htTablesByTdid.
 */
using System;
using System.Web;
using System.Text;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics.CodeAnalysis;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using Syncfusion.Grouping;
using Syncfusion.Grouping.Runtime;
using System.Security.Permissions;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Runtime.Serialization;
using GridGestures = Syncfusion.Windows.Forms.Grid.GridGestures;
using GridRangeInfo = Syncfusion.Windows.Forms.Grid.GridRangeInfo;
using GridCellFlags = Syncfusion.Windows.Forms.Grid.GridCellFlags;
using GridCurrentCell = Syncfusion.Windows.Forms.Grid.GridCurrentCell;
using GridSelectionFlags = Syncfusion.Windows.Forms.Grid.GridSelectionFlags;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Common;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Usage;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Web.UI.WebControls.Shared;
using FlatStyle = Syncfusion.Web.UI.WebControls.Grid.Grouping.Common.FlatStyle;
using GridResourceFiles = Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources.Resource;
using Syncfusion.Windows.Forms.Tools;
using Syncfusion.Grouping.Application;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design.Utility;
using System.Web.UI.WebControls.WebParts;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	//***************************** Begin Class GridGroupingControl ***************************/

	public partial class GridGroupingControl : CallbackDataBoundControl, IAutoFormat, IPagingContainer, 
										IPageableItemContainer, IImagePropertiesOwner, 
										IPropertiesCollectionOwner, IOptionsOwner, IPostBackEventHandler, ICustomTypeDescriptor, ITableEventsTarget,
										IScriptProviderService
	{

		/// <summary>
		/// Gives a group header cell an ID the client script can find and hooks up its mouse events
		/// when the grid is enabled. It then fills the cell with a full-height header control and
		/// applies the group header style.
		/// </summary>
		private void InitGroupHeader(TableCell cell, GridColumnDescriptor column, GridTable table)
		{			
			// The ID is the control ID, a "+" and the group header key built from the table and
			// column.
			cell.ID = ID + "+" + Utils.GetGroupHeaderKey(table ,column);
			// Uses ClientID, which is derived from the ID set on the line above, so that line must
			// come first.
			Scripter.AddElementID(cell.ClientID);

			if(Enabled)
			{
				// The mouse-down handler is wired whenever the grid is enabled; the hot-track
				// handlers below are added only when HotTrack is on.
				Scripter.AddElementEvent(cell.ClientID, "onmousedown", "OnHeaderMouseDown(event)", false);
				if(HotTrack)
				{
					// Flat style takes its two hot-track colors from DraggingHeaderBackColor and
					// HeaderHotTrackBorderColor; otherwise it uses the bright and dark button
					// border fields.
					Color hotTrackBrightBtnBorder = FlatStyle ? DraggingHeaderBackColor : brightBtnBorder;
					Color hotTrackDarkBtnBorder = FlatStyle ? HeaderHotTrackBorderColor : darkBtnBorder; 
					// While printing, no mouse-move handler is emitted, so no hot-track
					// highlighting is drawn.
					if(!m_bIsPrinting)
						Scripter.AddElementEvent(cell.ClientID, "onmousemove", "OnHeaderMouseMove(event, true," + (FlatStyle?"true,":"false,") + 
							"\"" + ColorTranslator.ToHtml(hotTrackBrightBtnBorder) + "\",\"" + 
							ColorTranslator.ToHtml(hotTrackDarkBtnBorder) + "\")", false);
					// A mouse-out handler is added only in non-flat style.
					if(!FlatStyle)
						Scripter.AddElementEvent(cell.ClientID, "onmouseout", "OnButtonMouseOut()", false);
				}
			}
			cell.VerticalAlign = VerticalAlign.Top;

			string strSortImageUrl = null;

			VerticalAlign groupHeaderAlign = VerticalAlign.Middle;

			// Only an exact empty string falls back to the column name.
			string strHeaderText = (column.HeaderText != string.Empty) ?
				column.HeaderText : column.Name;

			// Passes a null sort image URL and the cell's ID, so the header control is created for
			// this specific cell.
			HeaderControl headerControl = CreateHeaderControl(strHeaderText, 
				strSortImageUrl, groupHeaderAlign, column , true, table, cell.ID);

			headerControl.Height = Unit.Percentage(100);
			cell.Controls.Add(headerControl);		

			// The style is applied after the content is added; under auto format the appearance's
			// CSS class is then set on the cell as well.
			GridRenderUtils.InitCellFromStyle(cell, Appearance.GroupHeaderRowHeaderCell, Page);
			if (UseAutoFormat)
				cell.CssClass = Appearance.GroupHeaderRowHeaderCell.CssClass;
		}

		internal string CreateElementId( string elemType, int level, string key)
		{
			// Builds a server-side ID as ID~type~level~key, e.g. ID "Grid1", type "R", level 2,
			// key "5" gives "Grid1~R~2~5".
			string serverID = this.ID + "~" + elemType + "~" + level + "~" + key;
			return serverID;
		}

		internal string CreateClientElementId( string elemType, int level, string key)
		{
			// Same layout as CreateElementId but starts from ClientID, so the result matches IDs
			// as they appear in the rendered page.
			string clientID = this.ClientID + "~" + elemType + "~" + level + "~" + key;
			return clientID;
		}

		internal void SuspendLayout()
		{
		}

		internal void ResumeLayout()
		{
		}

		/// <summary>
		/// Sets the number of records to display in the grid.
		/// </summary>
		private void SetPageSize(int value)
		{	
			// Negative sizes are clamped to zero before comparing.
			if(value < 0)
				value = 0;

			// When the size is unchanged, no event is raised and ViewState is not touched.
			if(PageSize != value)
			{
				PageSizeEventArgs e = new PageSizeEventArgs(value);

				// The event args go by ref and Cancel is read from whatever instance comes back;
				// ViewState receives the clamped value only when the change is not cancelled.
				OnPageSizeChanging(ref e);
				if(!e.Cancel)
					ViewState["PageSize"] = value;
			}
		}

		/// <include file='Doc-Comments/GridGroupingControl.xml' path='Docs/Doc/Mthd[@Name="PrepareForRepaintInDesigner"]/*' />
		[SuppressMessage("Microsoft.Usage", "CA1806:DoNotIgnoreMethodResults", MessageId = "DataBind")]
		internal void PrepareForRepaintInDesigner()
		{
			ClearControlHierarchy();
		}

		#region Clear Control Hierarchy

		/// <include file='Doc-Comments/GridGroupingControl.xml' path='Docs/Doc/Mthd[@Name="ClearControlHierarchy"]/*' />
		[SuppressMessage("Microsoft.Usage", "CA1806:DoNotIgnoreMethodResults", MessageId = "DataBind")]
		public void ClearControlHierarchy()
		{
			// Does nothing unless controls have been built and EnsureDataBound is not running, so
			// the tree is not torn down during the base binding pass.
			if(m_bControlsCreated && !inEnsureDataBound)
			{
				if(topLevelTable != null)
				{
					Controls.Remove(topLevelTable);
					topLevelTable.Dispose();
				}
				if(null != tableScroller)
				{
					Controls.Remove(tableScroller);
					tableScroller.Dispose();
				}
				if(tableButtonBarUp != null)
				{
					Controls.Remove(tableButtonBarUp);
					tableButtonBarUp.Dispose();
					tableButtonBarUp = null;
				}
				if(tableButtonBarDown != null)
				{
					Controls.Remove(tableButtonBarDown);
					tableButtonBarDown.Dispose();
					tableButtonBarDown = null;
				}
				// Resetting these flags makes the next creation pass rebuild from scratch with
				// editing inactive.
				m_bControlsCreated = false;
				nestedTableRendered = false;
				editControlIndex = -1; // -1 - doesn't exist (editing not active)
			}
		}
		#endregion

		#region EnsureDataBound

		/// <summary>
		/// Ensures the data is bound, marking the control as being inside 
		/// this operation while the base implementation runs.
		/// </summary>
		protected override void EnsureDataBound()
		{
			// The flag is raised for the duration of the base call so that ClearControlHierarchy
			// skips its teardown meanwhile.
			inEnsureDataBound = true;
			base.EnsureDataBound();
			inEnsureDataBound = false;
		}

		#endregion 

		#region Control values’ save and update operation

		/// <summary>
		/// This method is called when the state of the control is changed.
		/// </summary>
		private void SaveControlValues()
		{
			// Values are captured only on a postback or callback and only once a top-level table
			// exists; a first request has nothing to preserve.
			if (Page == null)
				return;
			if (!Page.IsPostBack && !Page.IsCallback)
				return;
			if(this.TopLevelTable == null)
				return;
			SaveEditableControlValues(this.TopLevelTable);
		}

		/// <summary>
		/// This method is called when the state of the control is changed.
		/// </summary>
		private void UpdateControlValues()
		{
			// An empty map means nothing was saved, so the tree walk is skipped.
			if(uniqueIdPropNameVsPropValue.Keys.Count == 0)
				return;
			
#region Properties which must be saved to ViewState:
			//CellItem.Text
			//CellItem.SelectedIndex
			//RadioBtnItem.Checked
			//CheckBtnItem.Checked

			UpdateEditableControlValues(this.TopLevelTable);
			// Clearing after applying keeps the same values from being applied again on a later
			// call.
			uniqueIdPropNameVsPropValue.Clear();
#endregion
		}

		/// <summary>
		/// This method is called when the state of the control is changed.
		/// </summary>
		private void SaveEditableControlValues(Control control)
		{
			// Returning here also skips the control's children, because the recursion comes after
			// this check.
			if(control.UniqueID == string.Empty)
				return;
			
			// Map keys are the UniqueID plus "+" and a property name, e.g. "Grid1$tb" with "+Text"
			// gives "Grid1$tb+Text".
			string uniqueId = control.UniqueID;

			#region Properties which must be saved to ViewState:

			//CellItem.Text
			//CellItem.SelectedIndex
			//RadioBtnItem.Checked
			//CheckBtnItem.Checked
			if (control is TextBox)
			{
				TextBox ctrl = control as TextBox;
				this.uniqueIdPropNameVsPropValue[uniqueId + "+Text"] = ctrl.Text;
			}
			else if (control is CheckBox)
			{
				CheckBox ctrl = control as CheckBox;
				this.uniqueIdPropNameVsPropValue[uniqueId + "+Checked"] = ctrl.Checked;
			}
			else if (control is ListBox)
			{
				ListBox ctrl = control as ListBox;
				this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedValue"] = ctrl.SelectedValue;
			}
			else if (control is DropDownList)
			{
				DropDownList ctrl = control as DropDownList;
				this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedValue"] = ctrl.SelectedValue;
			}
			else if (control is MultiColumnDropDownCombo)
			{
				MultiColumnDropDownCombo ctrl = control as MultiColumnDropDownCombo;
				// This combo stores its selected index as an int, whereas the list controls store
				// their selected value as a string.
				this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedIndex"] = ctrl.SelectedIndex;
			}
			else if (control is CheckBoxList)
			{
				CheckBoxList ctrl = control as CheckBoxList;
				this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedValue"] = ctrl.SelectedValue;
			}
			else if (control is RadioButtonList)
			{
				RadioButtonList ctrl = control as RadioButtonList;
				this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedValue"] = ctrl.SelectedValue;
			}
			else if (control is RadioButton)
			{
				RadioButton ctrl = control as RadioButton;
				this.uniqueIdPropNameVsPropValue[uniqueId + "+Checked"] = ctrl.Checked;
			}

			#endregion

			// Children are visited after their parent, depth-first through the whole subtree.
			foreach(Control childControl in control.Controls)
				if(childControl != null)
					SaveEditableControlValues(childControl);
		}

		/// <summary>
		/// This method is called when the state of the control is loaded.
		/// </summary>
		private void UpdateEditableControlValues(Control control)
		{
			if(control.UniqueID == string.Empty)
				return;
			
			string uniqueId = control.UniqueID;
#region Properties which must be loaded from ViewState:

			//CellItem.Text
			//CellItem.SelectedIndex
			//RadioBtnItem.Checked
			//CheckBtnItem.Checked
			if (control is TextBox)
			{
				TextBox ctrl = control as TextBox;
				// A null lookup result leaves the control's current value unchanged.
				object text = this.uniqueIdPropNameVsPropValue[uniqueId + "+Text"];
				if(text != null)
					ctrl.Text = (string)text;
			}
			else if (control is CheckBox)
			{
				CheckBox ctrl = control as CheckBox;
				object checkedval = this.uniqueIdPropNameVsPropValue[uniqueId + "+Checked"];
				if (checkedval != null)
					ctrl.Checked = (bool) checkedval;
			}
			else if (control is ListBox)
			{
				ListBox ctrl = control as ListBox;
				object selectedValue = this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedValue"];
				if(selectedValue != null)
					ctrl.SelectedValue = (string) selectedValue;
			}
			else if (control is DropDownList)
			{
				DropDownList ctrl = control as DropDownList;
				object selectedValue = this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedValue"];
				if (selectedValue != null)
					ctrl.SelectedValue = (string)selectedValue;

			}
			else if (control is MultiColumnDropDownCombo)
			{
				MultiColumnDropDownCombo ctrl = control as MultiColumnDropDownCombo;
				object selectedIndex = this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedIndex"];
				if (selectedIndex != null)
					ctrl.SelectedIndex = (int)selectedIndex;
			}
			else if (control is CheckBoxList)
			{
				CheckBoxList ctrl = control as CheckBoxList;
				object selectedValue = this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedValue"];
				if (selectedValue != null)
					ctrl.SelectedValue = (string)selectedValue;
			}
			else if (control is RadioButtonList)
			{
				RadioButtonList ctrl = control as RadioButtonList;
				object selectedValue = this.uniqueIdPropNameVsPropValue[uniqueId + "+SelectedValue"];
				if (selectedValue != null)
					ctrl.SelectedValue = (string)selectedValue;
			}
			else if (control is RadioButton)
			{
				RadioButton ctrl = control as RadioButton;
				object checkedval = this.uniqueIdPropNameVsPropValue[uniqueId + "+Checked"];
				if (checkedval != null)
					ctrl.Checked = (bool) checkedval;
			}
#endregion
			foreach(Control childControl in control.Controls)
				if(childControl != null)
					UpdateEditableControlValues(childControl);
		}

		#endregion

		/// <summary>
		/// This method is used to ensure if none of the record is selected ,then in OnPreRender the current row's
		/// record should be selected.
		/// </summary>
		private void EnsureSelectionBeforeRender()
		{
			// Acts only when selection is enabled and no visible row is selected yet.
			if(IsSelectionOn() && visibleSelectedRows.Count == 0)
			{
				if(CurrentRow != null && CurrentRow.Record != null)
				{
					// The row is added to visibleSelectedRows as well, so the selectedRows array
					// in the startup script includes it.
					CurrentRow.Record.SetSelected(true);
					this.visibleSelectedRows.Add(CurrentRow);
				}
			}
		}

		/// <include file='Doc-Comments/GridGroupingControl.xml' path='Docs/Doc/Mthd[@Name="OnPreRender"]/*' />
		protected override void OnPreRender(System.EventArgs e)
		{
			// Clearing first drops earlier registrations, so the rebuild below registers its
			// elements afresh.
			if(Scripter != null)
				Scripter.Clear();

			ResolveResourceFiles();
			// The selection check comes after the rebuild, so it works on the CurrentRow the
			// rebuild leaves in place.
			RecreateControlHierarchy();

			EnsureSelectionBeforeRender();
			
			base.CallbackEnabler.EnableCallbacks = false;
			// The returned string is discarded; the call registers the page's postback script so
			// that client code can post back to this control.
			Page.ClientScript.GetPostBackEventReference(this, "");
			if(!DesignTime)
			{
				RegisterClientSideProp();
				if(ShowLoadingIndicatorOnCallback)
				{
					// The element disabled during callbacks is ClientID + "~OT~" without a
					// scroller, e.g. "Grid1~OT~"; with a scroller, it is the scroller's ClientID +
					// "~ch".
					if(tableScroller == null)
						base.CallbackEnabler.DisableOnCallbackElementID = this.ClientID + "~OT~";
					else
						base.CallbackEnabler.DisableOnCallbackElementID = tableScroller.ClientID + "~ch";
				}
			}
			RegisterResourceFiles();
			// Cleared before base.OnPreRender so that the base data-bound control does not start
			// another binding pass.
			RequiresDataBinding = false;
			
			base.OnPreRender(e);
			// With view state off and session caching selected, the data source and the source
			// list set are saved for the next request.
			if(!EnableViewState && DataSourceCachingMode == DataSourceCachingMode.Session)
			{
				SaveDataSource();
				SaveSourceListSet();
			}
			// The context menu is added only when the filter bar text cell is shown and the grid
			// is not in design mode.
			if(TopLevelGroupOptions.ShowFilterBarTextCell && !DesignMode)
				AddContextMenu();
		}

		private void RegisterClientSideProp()
		{
			// Each client handler attribute is emitted only when its property is not an empty
			// string.
			Scripter.AddElementID(ClientID);
			if(ClientSideOnContextMenu != String.Empty)
				Scripter.AddElementAttribute(ClientID, "ClientOnContextMenu", ClientSideOnContextMenu);
			if(ClientSideOnSelectionChanged != String.Empty)
				Scripter.AddElementAttribute(ClientID, "ClientOnSelectionChanged", ClientSideOnSelectionChanged);
			if(ClientSideOnRecordClick != String.Empty)
				Scripter.AddElementAttribute(ClientID, "ClientOnRecordClick", ClientSideOnRecordClick);
			if(ClientSideOnRowMouseOver != String.Empty)
				Scripter.AddElementAttribute(ClientID, "ClientOnRowMouseOver", ClientSideOnRowMouseOver);
			if(ClientSideOnRowMouseOut != String.Empty)
				Scripter.AddElementAttribute(ClientID, "ClientOnRowMouseOut", ClientSideOnRowMouseOut);
			if(ClientSideOnBeginDragRows != String.Empty)
				Scripter.AddElementAttribute(ClientID, "ClientOnBeginDragRows", ClientSideOnBeginDragRows);
			if(ClientSideOnRowsDropping != String.Empty)
				Scripter.AddElementAttribute(ClientID, "ClientOnRowsDropping", ClientSideOnRowsDropping);
		}


		private void BuildScriptElements(PreRenderingContext prcContext)
		{
			// register scripts that are used in client-side functions
			prcContext.WebResources.RegisterStandardCommonScriptSet();
		}


		/// <summary>
		/// Returns an empty string when there is no DataSource. Otherwise it returns a script block
		/// that creates the client grid from RenderID and UniqueID, adds it to the collection and
		/// sets its properties.
		/// </summary>
		private string CreateStartupScript()
		{
			StringBuilder stb = new StringBuilder();
			if(DataSource != null)
			{
				stb.Append("\n<script language=\"javascript\">\n<!--\n"); 
		
				stb.Append("var __essentialGrid = new SF_EssentialGridObject(\"" + RenderID + "\", \"" + UniqueID + "\");\n");

				stb.Append("__EssentialGridCollection.Add(__essentialGrid);\n");

				CreatePropertyInitingStartupScript(stb, "__essentialGrid");

				stb.Append("\n// -->\n</script>\n");
			}

			return stb.ToString();
		}

		private void CreatePropertyInitingStartupScript(StringBuilder stb, string clientObjectId)
		{
			bool formEditMode = IsInFormEditMode();
			// This points the global collection name at the callback enabler's collection object.
			stb.Append("__EssentialGridCollection = " + CallbackControlEnabler.ControlCollectionObjectId + ";\n");

			if(BeforePostback != String.Empty)
				stb.Append(clientObjectId + ".BeforePostback=\"" + BeforePostback + "\";\n");
			// Most flags below are written in only one state, so the client object's own initial
			// values apply in the other state.
			if(!ShowGroupDropArea)
			{
				stb.Append(clientObjectId + ".showGroupDropArea=false;\n");
			}
			if(Height != Unit.Empty)
			{
				stb.Append(clientObjectId + ".IsServerHeightSet=true;\n");
			}

			if(PostBackOnFocusedChanged)
			{
				stb.Append(clientObjectId + ".postBackOnFocusedChanged=true;\n");
			}
			if(!PostBackOnRowDblClick)
			{
				stb.Append(clientObjectId + ".postBackOnRowDblClick=false;\n");
			}
			if(ReadOnly)
			{
				stb.Append(clientObjectId + ".readOnly=true;\n");
			}
			if(PreventEnterKeyInEditMode)
			{
				stb.Append(clientObjectId + ".preventEnterKey=true;\n");
			}

			if(!ConfirmDelete)
			{
				stb.Append(clientObjectId + ".confirmDelete=false;\n");
			}
			if(!ClientSideColumnResizing)
			{
				stb.Append(clientObjectId + ".m_bClientSideResizing=false;\n");
			}
			if(UseAutoFormat)
			{
				stb.Append(clientObjectId + ".cssPrefix= \" " + CssClass + "\";\n");
			}

			if(TableDescriptor.TableOptions.RecordMouseHoverColor != Color.Empty)
				stb.Append(clientObjectId + ".hoverColor= \"" +  ColorTranslator.ToHtml(TableDescriptor.TableOptions.RecordMouseHoverColor) + "\";\n");
		

			// The print call is emitted only while printing with callbacks turned off.
			if (this.m_bIsPrinting && !this.EnableCallbacks)
			{
				string cssClass =CssClass ;
				string strCommonHtmlUrl = this.ggwrmWebResourceManager.GetCommonHtmlWebResourceUrl(EResourceHtml.HttpErrorPage);
				stb.Append(clientObjectId + ".Print('" + strCommonHtmlUrl +
					"', '" + cssClass + "');\n");
			}

			// Page size and current page are always written.
			stb.Append(clientObjectId + ".pageSize=" + PageSize.ToString() + ";\n");
			stb.Append(clientObjectId + ".currentPage=" + CurrentPage.ToString() + ";\n");
			if(CurrentRow != null && !formEditMode)
			{
				// The focused index is CurrentRow's position in its parent table's Rows; it is
				// skipped in form edit mode.
				int rowIndex = ((System.Web.UI.WebControls.Table)CurrentRow.Parent).Rows.GetRowIndex(CurrentRow);
				stb.Append(clientObjectId + ".focusedIndex=" + rowIndex.ToString() + ";\n");
			}

            if (AllowDragOnSelect)
            {
                stb.Append(clientObjectId + ".allowDragOnSelect = true;\n");
                stb.Append(clientObjectId + ".dragSelectionBackColor=\"" + ColorTranslator.ToHtml(DragSelectionBackColor) + "\";\n");
            }

            if (ShowFocusedBorder)
            {
                stb.Append(clientObjectId + ".showFocusedBorder=true;\n");
                stb.Append(clientObjectId + ".focusedBorderStyle=\"" + FocusedBorderStyle.ToString() + "\";\n");
                stb.Append(clientObjectId + ".focusedBorderColor=\"" + ColorTranslator.ToHtml(FocusedBorderColor) + "\";\n");
                // The focused border width is fixed at 1px, whatever the other border settings
                // are.
                stb.Append(clientObjectId + ".focusedBorderWidth=\"1px\";\n");
            }

			if(BorderCollapse == BorderCollapse.Separate)
				stb.Append(clientObjectId + ".borderCollapse = false;\n");

			stb.Append(clientObjectId + ".imgNBOk=\"" + Images.GetBtnSave() + "\";\n");
			stb.Append(clientObjectId + ".imgNBChPS=\"" + Images.GetBtnChPS() + "\";\n");
			// Pager button image URLs are sent only when at least one button bar exists.
			if(ButtonBars.Count > 0)
			{
				stb.Append(clientObjectId + ".isBBPresent=true;\n");
				stb.Append(clientObjectId + ".enbBtnPrevUrl=\"" + Images.GetBtnPrev() + "\";\n");
				stb.Append(clientObjectId + ".enbBtnNextUrl=\"" + Images.GetBtnNext() + "\";\n");
				stb.Append(clientObjectId + ".enbBtnFirstUrl=\"" + Images.GetBtnFirst() + "\";\n");
				stb.Append(clientObjectId + ".enbBtnLastUrl=\"" + Images.GetBtnLast() + "\";\n");
				stb.Append(clientObjectId + ".disBtnPrevUrl=\"" + Images.GetDisabledBtnPrev() + "\";\n");
				stb.Append(clientObjectId + ".disBtnNextUrl=\"" + Images.GetDisabledBtnNext() + "\";\n");
				stb.Append(clientObjectId + ".disBtnFirstUrl=\"" + Images.GetDisabledBtnFirst() + "\";\n");
				stb.Append(clientObjectId + ".disBtnLastUrl=\"" + Images.GetDisabledBtnLast() + "\";\n");
			}

			// Lowercased because Boolean.ToString yields "True" or "False", while script needs
			// true or false.
			stb.Append(clientObjectId + ".isLastPage=" + CurrentPageIsLast().ToString().ToLower() + ";\n");
			stb.Append(clientObjectId + ".arrowImgWidth=" + arrowImgWidth + ";\n");
			if (this.ShowIndicator)
			{
				stb.Append(clientObjectId + ".imgDummy=\"" + Images.Dummy + "\";\n");
				stb.Append(clientObjectId + ".imgNewRowIndicator=\"" + Images.GetNewRow() + "\";\n");

                // Right-to-left layouts use the RTL indicator image.
                if (!EnableRTL)
                    stb.Append(clientObjectId + ".imgIndicator=\"" + Images.GetIndicator() + "\";\n");
                else
                    stb.Append(clientObjectId + ".imgIndicator=\"" + Images.RtlIndicator + "\";\n");
			}

			// The enum name is lowercased, e.g. MultiExtended becomes "multiextended".
			String selectionMode = this.TableOptions.ListBoxSelectionMode.ToString().ToLower();
			stb.Append(clientObjectId + ".selectionMode=\"" + selectionMode + "\";\n");

			if(IsMultiSelectOn())
			{
				stb.Append(clientObjectId + ".rowsSelected=new Array();\n");
				stb.Append(clientObjectId + ".savedSelectedColors=new Array();\n");
				stb.Append(clientObjectId + ".selectedRows=[");
				// Builds a script array of row client IDs, with a comma before every item after
				// the first; rows "r1" and "r2" give ["r1","r2"].
				for(int i = 0; i < this.visibleSelectedRows.Count; i++)
				{
					GridRow row = this.visibleSelectedRows[i] as GridRow;
					if(i > 0)
						stb.Append(",");
					stb.Append("\"" + row.ClientID + "\"");
				}
				stb.Append("];\n");
			}

			if(IsEditing )
			{
				stb.Append(clientObjectId + ".gridState = \"Edit\";\n");
			}
			// One client GridTable object is written for each entry in htTablesByTdid.
			foreach(string tdId in htTablesByTdid.Keys)
			{
				Syncfusion.Grouping.ChildTable ctable = htTablesByTdid[tdId] as Syncfusion.Grouping.ChildTable;
				AddGridTablesScript(stb, ctable, tdId, clientObjectId);
			}

#region GetElementById
			// Holds the method name spliced into the document lookups written further down.
			string strDoc ="getElementById";
#endregion

			// forceFocus is set before Init, and SetFocusOnLoad is called at the very end, both
			// only outside form edit mode.
			if(!formEditMode && forceFocusOnGrid)
			{
				stb.Append(clientObjectId + ".forceFocus = true;\n");
			}
			// Without filtering the client is told to remove its filter dialog; otherwise it gets
			// the embedded dialog page's resource URL.
			if(!TableDescriptor.AllowFilter)
			{
				stb.Append(clientObjectId + ".RemoveFilterDialog = true;\n");
			}
			else
			{
				stb.Append("var filterUrl = \"" + Page.ClientScript.GetWebResourceUrl(typeof(GridGroupingControl), "Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources.HTML.FilterDialog.htm") + "\";\n");
			}
			// Init runs after every property above is set; InitializeSelection must come after
			// Init.
			stb.Append(clientObjectId + ".Init();\n");

			if(IsMultiSelectOn())
			{
				//problem with row selection after initialization
				stb.Append(clientObjectId + ".InitializeSelection();\n");
			}


			if(CurrentRow != null)
			{
				// Reads a hidden input whose ID is RenderID + "CurrentRow"; if its value names a
				// row element, the client moves to that row.
				stb.Append("var input = document." + strDoc +"(\"" + RenderID + "\" + \"CurrentRow\");\n");
				stb.Append("var tr = null;\n");
				stb.Append("if(input != null && input.value != \"\") tr = document." + strDoc + "(input.value);\n");
				stb.Append("if(tr != null) " + clientObjectId + ".MoveTo(tr, false, false, false);\n");
			}
			if(formEditMode)
			{
				stb.Append(clientObjectId + ".formEditMode = true;\n");
			}
			// A non-empty warning message is shown through a confirm dialog when the script runs.
			if(WarningMessage != string.Empty)
			{
				stb.Append("window.confirm(\"" + WarningMessage + "\");\n");
			}

			if(!formEditMode && forceFocusOnGrid)
			{
				stb.Append(clientObjectId + ".SetFocusOnLoad();\n");
			}
		}


		/// <summary>
		/// Emits one object per filterable column with its Name, its CLR type name, its
		/// LogicalOperator ("Or" when no filter exists) and its Conditions. E.g.
		/// {Name:'A',Type:'String',LogicalOperator:'Or',Conditions:new Array()}. The caller has
		/// already written the opening bracket; this method writes the closing "];".
		/// </summary>
		private void CreateClientFilterObject(StringBuilder stb, GridTableDescriptor gtd)
		{
			foreach(GridColumnDescriptor gcd in gtd.Columns)
			{
				if(gcd.AllowFilter)
				{
					stb.Append("{");
					stb.Append("Name:'"+gcd.Name+"',");
					stb.Append("Type:'"+gcd.FieldDescriptor.FieldPropertyType.Name+"',");
					stb.Append("LogicalOperator:'");
					if((RecordFilter)gtd.RecordFilters[gcd.Name] != null)
						stb.Append(((RecordFilter)gtd.RecordFilters[gcd.Name]).LogicalOperator);
					else
						stb.Append("Or");
					stb.Append("',Conditions:");
					if((RecordFilter)gtd.RecordFilters[gcd.Name] != null && ((RecordFilter)gtd.RecordFilters[gcd.Name]).Conditions.Count > 0)
					{
						stb.Append("[");
						foreach(FilterCondition fc in ((RecordFilter)gtd.RecordFilters[gcd.Name]).Conditions)
						{
							stb.Append("{");
							stb.Append("CompareOp:'"+fc.CompareOperator+"',");
							// Only CompareText is escaped, because it is the only user-entered
							// value placed inside quotes here.
							stb.Append("CompareText:'"+EncodeJsStringLiteral(Convert.ToString(fc.CompareText)));
							stb.Append("'},");
						}
						// Strips the comma after the last condition object.
						stb.Remove(stb.Length - 1,1);
						stb.Append("]");
					}
					else
						stb.Append("new Array()");
					stb.Append("},");
				}
			}
			// Strips the comma after the last column object.
			stb.Remove(stb.Length - 1,1);
			
			stb.Append("];\n");
		}

		private static string EncodeJsStringLiteral(string value)
		{
			if(value == null)
				return string.Empty;
			StringBuilder sb = new StringBuilder(value.Length);
			foreach(char c in value)
			{
				switch(c)
				{
					case '\\': sb.Append("\\\\"); break;
					case '\'': sb.Append("\\'"); break;
					case '"': sb.Append("\\\""); break;
					case '\n': sb.Append("\\n"); break;
					case '\r': sb.Append("\\r"); break;
					case '\t': sb.Append("\\t"); break;
					case '<': sb.Append("\\u003c"); break;
					case '>': sb.Append("\\u003e"); break;
					case '&': sb.Append("\\u0026"); break;
					default:
						if(c < ' ' || c == '\u2028' || c == '\u2029')
							sb.Append("\\u" + ((int)c).ToString("x4"));
						else
							sb.Append(c);
						break;
				}
			}
			return sb.ToString();
		}

		private int GetFirstRowIndex(GridTableDescriptor td, GridGroupOptionsStyleInfo groupOptions)
		{
			// Counts the rows above the first record: the group drop area (top-level table only),
			// the caption and the column headers. E.g. a top-level table showing all three gives
			// 3, and a nested table showing only headers gives 1.
			int r = 0;
			// GroupByArea row exists only for topLevelTable
			if(ShowGroupDropArea && Table.TableDescriptor == td)
				r++;
			if(groupOptions.ShowCaption)
				r++;
			if(groupOptions.ShowColumnHeaders)
				r++;
			return r;
		}

		/// <summary>
		/// This method adds a row information to the given string builder.
		/// </summary>
		/// <param name="stb">The StringBuilder object to be appended with GridTable json.</param>
		/// <param name="ctable">The ChildTable which should be added as a GridTable json.</param>
		/// <param name="tdId">The Id of the ChildTable.</param>
		/// <param name="clientObjectId">The GridClient object's Id.</param>
		private void AddGridTablesScript(StringBuilder stb, Syncfusion.Grouping.ChildTable ctable, string tdId, string clientObjectId)
		{
			// Creates the client table object for this child table, linked to the grid by its ID
			// and to tdId.
			stb.Append("var __gridTable = new GridTable(" + clientObjectId + ".id, \"" + tdId + "\");\n");
			stb.Append("__gridTable.CustomFilters = [\n");
			GridTableDescriptor gtd =  ctable.ParentTableDescriptor as GridTableDescriptor;
			CreateClientFilterObject(stb, gtd);
			if(!UseAutoFormat)
			{
				// Explicit selection colors are sent only when auto format is off.
				stb.Append("__gridTable.selectedForeColor=\""	+ ColorTranslator.ToHtml(gtd.TableOptions.SelectionTextColor) + "\";\n");
				stb.Append("__gridTable.selectedBackColor=\""	+ ColorTranslator.ToHtml(gtd.TableOptions.SelectionBackColor) + "\";\n");
				stb.Append("__gridTable.selectedufBackColor=\""	+ ColorTranslator.ToHtml(gtd.TableOptions.SelectionUnfocusedBackColor) + "\";\n");
				stb.Append("__gridTable.selectedufForeColor=\""	+ ColorTranslator.ToHtml(gtd.TableOptions.SelectionUnfocusedTextColor) + "\";\n");
			}
			
			foreach(SortColumnDescriptor scd in gtd.GroupedColumns)
			{
				// Grouped columns are sent as their positions in the table's column collection.
				int i = gtd.Columns.IndexOf(scd.Name);
				stb.Append("__gridTable.groupedColumns.push(\"" + i + "\");\n");
			}

			if(!gtd.AllowRemove)
				stb.Append("__gridTable.allowRemove = false;\n");
			if(!gtd.AllowEdit)
				stb.Append("__gridTable.allowEdit = false;\n");

			// for multirow should have the same number of column headers
			// in order to be able to sync with client side resizing
			if(gtd.RowsPerRecord > 1 )
				AddMultiRowInfo(stb, gtd);
			else
				AddVisibleColumns(stb, gtd);

			// The top-level table uses TopLevelGroupOptions and every nested table uses
			// NestedTableGroupOptions; the choice also feeds GetFirstRowIndex.
			GridGroupOptionsStyleInfo groupOptions = gtd == Table.TableDescriptor ?
				TopLevelGroupOptions : NestedTableGroupOptions;

			stb.Append("__gridTable.firstRowIndex=" + GetFirstRowIndex(gtd, groupOptions) +";\n");
			stb.Append(clientObjectId + ".gridTables[\"" + tdId + "\"] = __gridTable;\n");
            // Header row client IDs of the parent table are sent as an array. The trailing comma
            // is removed when at least one ID is present, and with no headers the array is empty,
            // [].
            GridTable parentTable = ctable.ParentTable as GridTable;
            if (parentTable != null)
            {
                System.Text.StringBuilder stb1 = new System.Text.StringBuilder();
                foreach (GridRow row in parentTable.HeaderList)
                {
					stb1.AppendFormat("\"{0}\",", row.ClientID);
                }
				if (stb1.Length > 1)
	                stb1.Remove(stb1.Length - 1, 1);
				stb.AppendFormat("__gridTable.HeaderIdList = [{0}];", stb1);
				stb.Append("\n");
            }
        }
    }

    //***************************** End Class GridGroupingControl ***************************/
}
