/*
 * Renders the contents of one server-side grid cell and builds the form used for editing a record.
 * InitCell works in two switches: the first handles expand/collapse buttons and group captions by
 * table-cell type, and the second adds content by the style's CellType. That content can be a
 * header control, a row header image, editors for the current row, filter-bar dropdowns or images.
 * It then applies the style, an empty-cell placeholder and client click and context-menu hooks.
 * Client IDs and events are registered on the shared Scripter, and in Excel edit mode masks and
 * combo texts build up in MaskCollection and ComboBoxCollection across calls.
 * InitDefaultEditModeForm lays out one label and editor per column inside FormEditCell, and it
 * gets each editor by calling CreateCell and then InitCell.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Web.UI.Design;
using System.Drawing.Design;
using System.Security;
using System.Security.Permissions;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Drawing;

using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Web.UI.WebControls.Shared;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Windows.Forms;
using Syncfusion.Runtime.Serialization;
using Syncfusion.Styles;

using Syncfusion.Windows.Forms.Tools;
using Syncfusion.Windows.Forms.Tools.XPMenus;
using Syncfusion.Grouping;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;

using Syncfusion.Windows.ScriptsHelper;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    public partial class GridGroupingControl : CallbackDataBoundControl, IAutoFormat, IPagingContainer, IPageableItemContainer, IImagePropertiesOwner, IPropertiesCollectionOwner, IOptionsOwner, IPostBackEventHandler, ICustomTypeDescriptor, Syncfusion.Grouping.ITableEventsTarget, IScriptProviderService
    {
        #region Helper methods
        /// <summary>
        /// The cell passed in must already be the typed subclass that matches its CellType, because
        /// the editor branches cast it, for example to GridTextBoxCell for "TextBox" or
        /// GridCheckBoxCell for "CheckBox". A cell of the wrong subclass throws
        /// InvalidCastException there.
        /// </summary>
        private void InitCell(TableCell cell, GridTableCellStyleInfo style, Element rowElem, GridColumnDescriptor gcd, GridRangeInfo cellRange, GridRow gridRow, GridTable table)
        {
            // Computed once and used by every editor branch, so edit controls are only built for
            // the current row; other rows get no control here and show only what InitCellFromStyle
            // applies at the end.
            bool isCurrentRow = IsCurrentRow(gridRow);
            // Only a GridCell carries a template; for any other TableCell the template is null and
            // the default rendering branches run.
            ITemplate template = cell is GridCell ? ((GridCell)cell).Template : null;
            switch (style.TableCellIdentity.TableCellType)
            {
                case GridTableCellType.RecordPlusMinusCell:
                case GridTableCellType.GroupCaptionPlusMinusCell:
                    if (template == null)
                    {
                        // The server ID and client ID are built from the same "EB" prefix, row
                        // level and row key, so client script can find the button for a given row;
                        // the onclick handler is registered only while the control is Enabled.
                        cell.ID = CreateElementId("EB", gridRow.Level, gridRow.GetKey());
                        string clientid = CreateClientElementId("EB", gridRow.Level, gridRow.GetKey());
                        Scripter.AddElementID(clientid);
                        if (Enabled)
                        {
                            Scripter.AddElementEvent(clientid, "onclick", "OnEBCl(event)", false);
                        }
                        // Uses table.DefaultIndentWidth, the same width given to indent cells
                        // further down, so the button column lines up with them.
                        cell.Width = (Unit)table.DefaultIndentWidth;
                    }
                    break;
                // Group caption templates are instantiated straight into the cell, without the
                // wrapper container that InitTemplate adds.
                case GridTableCellType.GroupCaptionCell:
                    if (template != null)
                        template.InstantiateIn(cell);
                    break;
            }

            // A cell handled in the first switch still goes through this one, so its CellType can
            // add more content after the first switch has run.
            switch (style.CellType)
            {
                case "PushButton":
                    if (template != null)
                        InitTemplate(cell, template);
                    else
                    {
                        // A Description of "-" selects the first image of each pair and any other
                        // value selects the second; with auto-format the images come from the
                        // current format, otherwise from Images.
                        bool isMinus = style.Description == "-";
                        HtmlImage img = new HtmlImage();
                        if (UseAutoFormat)
                        {
                            var format = this.OwnAutoFormatImpl.GetCurrentAutoFormat();
                            img.Src = isMinus ? format.ExpandButtonImgSrc : format.CollapseButtonImgSrc;
                        }
                        else
                        {
                            img.Src = isMinus ? Images.EBCollapse : Images.EBExpand;
                        }
                        img.Attributes.Add("alt", "");
                        cell.Controls.Add(img);
                    }
                    break;

                case ("ColumnHeaderCell"):
                    #region ColumnHeaders
                    {
                        // The server ID uses ID and the client ID uses ClientID, each joined with
                        // "+" to the same column header key, so the registered client element
                        // matches the rendered header cell.
                        cell.ID = ID + "+" + Utils.GetColumnHeaderKey( rowElem, gcd);
                        string clientid = ClientID + "+" + Utils.GetColumnHeaderKey(rowElem, gcd);
                        Scripter.AddElementID(clientid);
                        if (template == null)
                        {
                            if (Enabled)
                            {
                                Scripter.AddElementEvent(clientid, "onmousedown", ("OnHeaderMouseDown(event)"), false);
                                
                                if (HotTrack)
                                {
                                    // With FlatStyle the hot-track colors are
                                    // DraggingHeaderBackColor and HeaderHotTrackBorderColor,
                                    // otherwise the bright and dark button border fields.
                                    // ColorTranslator.ToHtml turns them into HTML strings for the
                                    // script call, for example Color.FromArgb(255, 0, 0) becomes
                                    // "#FF0000".
                                    Color hiBorderColor = FlatStyle ? DraggingHeaderBackColor : brightBtnBorder;
                                    Color loBorderColor = FlatStyle ? HeaderHotTrackBorderColor : darkBtnBorder;

                                    // No mouse-tracking handlers are added while m_bIsPrinting is
                                    // set; onmouseout is only added for the non-flat style.
                                    if (!m_bIsPrinting)
                                        Scripter.AddElementEvent(clientid, "onmousemove", ("OnHeaderMouseMove(event, true," + (FlatStyle ? "true," : "false,") + "\"" + (ColorTranslator.ToHtml(hiBorderColor)) + "\",\"" + (ColorTranslator.ToHtml(loBorderColor)) + "\")"), true);
                                    
                                    if (!FlatStyle)
                                    {
                                        if (m_bIsPrinting == false)
                                            Scripter.AddElementEvent(clientid, "onmouseout", "OnButtonMouseOut()", false);
                                    }
                                }
                                else if (!m_bIsPrinting)
                                    Scripter.AddElementEvent(clientid, "onmousemove", ("OnHeaderMouseMove(event, false, false, \"\", \"\")"), false);
                            }
                            HeaderControl headerControl;
                            DataSourceView dataView = GetData();
                            // When the data view can page and PageSize is above zero, the header
                            // is built between RestoreSortedColumn and ClearSortedColumns.
                            // CreateHeaderControl reads gcd.TableDescriptor.SortedColumns to pick
                            // a sort image, so it sees the restored sort state, which is cleared
                            // again right after.
                            if (dataView.CanPage && PageSize > 0)
                            {
                                RestoreSortedColumn();
                                headerControl = CreateHeaderControl(style, GridRenderUtils.GetVAFromGVA(style.VerticalAlignment), gcd, false, table, clientid);
                                this.ClearSortedColumns();
                            }
                            else
                            {
                                headerControl = CreateHeaderControl(style, GridRenderUtils.GetVAFromGVA(style.VerticalAlignment), gcd, false, table, clientid);
                            }

                            // The grid's column-header style name is only a fallback, used when
                            // auto-format is off and the style has no CSS class of its own.
                            if (!this.UseAutoFormat && string.IsNullOrEmpty(style.CssClass))
                            {
                                cell.CssClass = this.GetColumnHeaderStyleName();
                            }
                            cell.Controls.Add(headerControl);
                        }
                        else
                            InitTemplate(cell, template);
                    }

                    // A descriptor width of -1 leaves the cell width unset; any other width is
                    // copied, for templated headers as well.
                    if (gcd != null && gcd.Width != -1)
                    {
                        cell.Width = gcd.Width;
                    }
                    AddSampleColHeaderCell(table, gcd, cell);
                    break;
                #endregion
                case ("RowHeaderCell"):
                    #region RowHeaderCell
                    // Without a template the cell gets the row header image from
                    // InitRowHeaderCell; with one, the template goes straight into the cell with
                    // no wrapper.
                    if (template == null)
                        InitRowHeaderCell(cell, rowElem, style, table);
                    else
                        template.InstantiateIn(cell);
                    break;
                #endregion
                case ("IndentCell"):
                    // Indent cells take the table's default indent width and lose their border.
                    cell.Width = (Unit)table.DefaultIndentWidth;
                    cell.Style.Add("border", "none");
                    break;
                case ("TextBox"):
                    #region TextBox
                    if (template == null)
                    {
                        // The editor is only set up when this is the current row and
                        // ShouldCellBeEditable holds; otherwise nothing is added and the text
                        // comes from the style later.
                        if (isCurrentRow && ShouldCellBeEditable(gcd))
                        {
                            // The TextBox is taken from the GridTextBoxCell rather than created
                            // here. Unlike the other editors, it is filled with the style's Text
                            // and MaxLength but not added to cell.Controls in this method.
                            TextBox txtBox = ((GridTextBoxCell)cell).TextBox;
                            txtBox.Text = style.Text;
                            txtBox.MaxLength = style.MaxLength;

                            GridRenderUtils.InitRecordEditModeControl(txtBox, this, gcd, gridRow);
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

                case ("Static"):
                    // Static cells get the row header image only for record, alternate record and
                    // add-new row header types that have no template; any other static cell
                    // without a template gets no content here.
                    if( template == null && (
                        style.TableCellIdentity.TableCellType == GridTableCellType.RecordRowHeaderCell ||
                        style.TableCellIdentity.TableCellType == GridTableCellType.AlternateRecordRowHeaderCell ||
                        style.TableCellIdentity.TableCellType == GridTableCellType.AddNewRecordRowHeaderCell  ))
                    {
                        InitRowHeaderCell(cell, rowElem, style, table);
                    }
                    else if (template != null)
                        InitTemplate(cell, template);
                    break;

                case "MonthCalendar":
                    #region MonthCalendar
                    if (template == null)
                    {
                        if (isCurrentRow && ShouldCellBeEditable(gcd))
                        {
                            // Every editor branch follows the same order: take the control from
                            // the typed cell, initialize it from the style, prepare it for record
                            // edit mode with InitRecordEditModeControl, then add it to the cell.
                            DropDownCalendarControl dropDown = ((GridDDCalControlCell)cell).DropDownCalendarControl;
                            GridRenderUtils.InitDDCalControlFromStyle(dropDown, style);
                            GridRenderUtils.InitRecordEditModeControl(dropDown, this, gcd, gridRow);
                            cell.Controls.Add(dropDown);
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

                case "CheckBox":
                    #region CheckBox
                    if (template == null)
                    {
                        if (isCurrentRow && ShouldCellBeEditable(gcd))
                        {

                            CheckBox chkBox = ((GridCheckBoxCell)cell).CheckBox;

                            GridRenderUtils.InitCheckBoxFromStyle(chkBox, style);
                            GridRenderUtils.InitRecordEditModeControl(chkBox, this, gcd, gridRow);

                            cell.Controls.Add(chkBox);
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

                case ("NumericUpDown"):
                    #region NumericUpDown
                    if (template == null)
                    {
                        if (isCurrentRow && ShouldCellBeEditable(gcd))
                        {
                            NumericTextBox numTextBox = ((GridNumericTextBoxCell)cell).NumericTextBox;
                            GridRenderUtils.InitNumericUpDownFromStyle(numTextBox, style);
                            GridRenderUtils.InitRecordEditModeControl(numTextBox, this, gcd, gridRow);
                            cell.Controls.Add(numTextBox);
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

                case ("Currency"):
                    #region Currency
                    if (template == null)
                    {
                        if (isCurrentRow && ShouldCellBeEditable(gcd))
                        {
                            // Grap a standard CurrencyTextBox.
                            Syncfusion.Web.UI.WebControls.Shared.CurrencyTextBox curTextBox = ((GridCurrencyTextBoxCell)cell).CurrencyTextBox;
                            GridRenderUtils.InitCurrencyTextBoxFromStyle(curTextBox, style);
                            GridRenderUtils.InitRecordEditModeControl(curTextBox, this, gcd, gridRow);
                            cell.Controls.Add(curTextBox);
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

                case ("MaskEdit"):
                    #region MaskEdit
                    // In Excel edit mode each mask is stored once under the second segment of
                    // cellindex split on ':'. For example "4:7" gives the key "7", and later cells
                    // with the same key keep the first mask stored. This runs whether or not a
                    // template is set.
                    if (ExcelEditMode)
                    {
                        string[] cellindex = this.cellindex.Split(':');
                        if (!MaskCollection.ContainsKey(cellindex[1]))
                        {
                            MaskCollection.Add(cellindex[1], style.MaskEdit.Mask.ToString());
                        }
                    }
                    if (template == null)
                    {
                        if (isCurrentRow && ShouldCellBeEditable(gcd))
                        {
                            MaskedEditTextBox maskEdit = ((GridMaskedEditTextBoxCell)cell).MaskedEditTextBox;

                            GridRenderUtils.InitMaskEditFromStyle(maskEdit, style);
                            GridRenderUtils.InitRecordEditModeControl(maskEdit, this, gcd, gridRow);
                            cell.Controls.Add(maskEdit);
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

                case ("ComboBox"):
                    #region DropDownList
                    if (template == null)
                    {
                        // Collects the distinct texts seen per key, the second segment of
                        // cellindex, in ComboBoxCollection. The list is removed and added again
                        // under the same key, so the same list object stays stored.
                        if (ExcelEditMode)
                        {
                            string[] cellindex = this.cellindex.Split(':');
                            if (!ComboBoxCollection.ContainsKey(cellindex[1]))
                            {
                                ComboBoxCollection.Add(cellindex[1], new List<string>());
                            }
                            List<string> comboItems = ComboBoxCollection[cellindex[1]];
                            if (!(comboItems.Contains(style.Text)))
                                comboItems.Add(style.Text);
                            ComboBoxCollection.Remove(cellindex[1]);
                            ComboBoxCollection.Add(cellindex[1], comboItems);
                        }
                        // Unlike most editors here, this check uses IsEditing and the form-edit
                        // condition directly instead of ShouldCellBeEditable, so the column's
                        // ReadOnly flag is not consulted.
                        if (isCurrentRow && IsEditing && (!IsInlineFormEditMode() || FormEditCell != null))
                        {
                            var dropDown = (DerivedDropDownList)((GridDropDownListCell)cell).DropDownList;

                            bool dummyInitted;
                            // Choices are filled before InitDropDownListFromStyle applies the
                            // style settings; the out flag returned by FillWithChoices is not read
                            // afterwards.
                            GridRenderUtils.FillWithChoices(dropDown, style, out dummyInitted);
                            GridRenderUtils.InitDropDownListFromStyle(dropDown, style, this.Page);
                            GridRenderUtils.InitRecordEditModeControl(dropDown, this, gcd, gridRow);

                            cell.Controls.Add(dropDown);
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

                case ("ForeignKeyCell"):
                    #region ForeignKeyCell
                    if (template == null)
                    {
                        if (isCurrentRow && IsEditing && (!IsInlineFormEditMode() || FormEditCell != null))
						{
							Syncfusion.Web.UI.WebControls.Shared.MultiColumnDropDownCombo dropDownCombo = ((GridMultiColumnDropDownListCell)cell).GridDDL;

                            GridRenderUtils.FillWithChoices(dropDownCombo, style);
                            GridRenderUtils.InitRecordEditModeControl(dropDownCombo, this, gcd, gridRow);

                            // The combo gets a NoRecalculateWidth attribute, and its popup
                            // container, obtained through GetService, gets a 1-pixel solid black
                            // border.
                            dropDownCombo.Attributes.Add("NoRecalculateWidth", "1");

                            var popupControl = dropDownCombo.GetService(typeof(Syncfusion.Web.UI.WebControls.Shared.PopupControlContainer)) as WebControl;

                            popupControl.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid;
                            popupControl.BorderWidth = Unit.Pixel(1);
                            popupControl.BorderColor = Color.Black;
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

                case ("RadioButton"):
                    #region RadioButton
                    if (template == null)
                    {
                        if (isCurrentRow && ShouldCellBeEditable(gcd))
                        {
                            var radioButtonList = (DerivedRadioButtonList)((GridRadioButtonListCell)cell).RadioButtonList;

                            bool comingFromResource;
                            GridRenderUtils.InitRadioButtonListFromStyle(radioButtonList, style, out comingFromResource);
                            GridRenderUtils.InitRecordEditModeControl(radioButtonList, this, gcd, gridRow);

                            cell.Controls.Add(radioButtonList);
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

                case ("FilterBarCell"):
                    #region FilterBarCell
                    // While isOnLoad is set, the filter bar cell gets no filter controls and ends
                    // up with only the &nbsp; placeholder added later.
                    if (isOnLoad)
                        break;

                    if (TopLevelGroupOptions.ShowFilterBarTextCell == false)
                    {
                        // With ShowFilterBarTextCell off, a nested one-row table is built: its
                        // first cell holds the choices dropdown and a second cell holds the "..."
                        // custom link.
                        var t = new System.Web.UI.WebControls.Table();
                        var row = new System.Web.UI.WebControls.TableRow();
                        t.Rows.Add(row);

                        var cel = new System.Web.UI.WebControls.TableCell();

                        row.Cells.Add(cel);
                        cel.BorderWidth = 0;
                        cel.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Right;
                        var ddl = new DerivedDropDownList();
                        ddl.EnableViewState = false;

                        var dummyInitted = false;

                        // The empty option is offered only when both the grid's and the table
                        // descriptor's TopLevelGroupOptions allow it.
                        bool showFilterEmptyOption = TopLevelGroupOptions.ShowFilterEmptyOption && TableDescriptor.TopLevelGroupOptions.ShowFilterEmptyOption;
                        ((GridTableFilterBarCellModel)((GridTableCellStyleInfo)style).CellModel).FillWithChoices(ddl, style, showFilterEmptyOption, out dummyInitted);

                        if (UseAutoFormat)
                        {
                            var format = this.OwnAutoFormatImpl.GetCurrentAutoFormat();
                            ddl.CssClass = format.FilterBarCellCssClass;
                            row.CssClass = format.FilterBarAreaCssClass;
                        }
                        else
                        {
                            GridRenderUtils.InitDropDownListFromStyle(ddl, style, this.Page);
                        }

                        #region initialize enabled filters
                        // Only a filter with exactly one Equals condition is shown as a selection.
                        // CompareValue is used first and CompareText if it is null, and DBNull or
                        // the text "(null)" in any letter case maps to "(Empty)"; for example
                        // CompareText "(NULL)" selects "(Empty)".
                        var tci = ((GridTableCellStyleInfo)style).TableCellIdentity as GridTableCellStyleInfoIdentity;
                        var rf = tci.Table.TableDescriptor.RecordFilters[tci.Column.Name];

                        object value = null;

                        if (rf != null && rf.Conditions.Count == 1 && rf.Conditions[0].CompareOperator == FilterCompareOperator.Equals)
                        {
                            value = rf.Conditions[0].CompareValue;
                            if (value == null)
                                value = rf.Conditions[0].CompareText;

                            if (value == System.DBNull.Value || value.ToString().ToLower() == "(null)")
                                value = "(Empty)";
                        }

                        // If the computed value or "(All)" is not among the dropdown values, no
                        // item is selected and no prevvalue attribute is written.
                        System.Web.UI.WebControls.ListItem item = null;
                        if ( value != null)
                        {
                            item = ddl.Items.FindByValue(value.ToString());
                            if (item != null)
                                item.Selected = true;
                        }
                        else
                        {
                            // No filter, several conditions or another operator leave value null,
                            // so "(All)" is selected when it exists.
                            item = ddl.Items.FindByValue("(All)");
                            if (item != null)
                                item.Selected = true;
                        }
                        #endregion

                        // The dropdown ID joins the row ID and column name with "^", and the link
                        // uses the same key with a "Custom" prefix; for row "FB" and column
                        // "Price" they are "FB^Price" and "CustomFB^Price".
                        ddl.ID = gridRow.ID + "^" + gcd.GetName();
                        Scripter.AddElementID(ddl.ClientID);
                        Scripter.AddElementEvent(ddl.ClientID, "onchange", "EG_OnFilterBarSelChange(event)", false);

                        //write previous value
                        if (item != null) ddl.Attributes.Add("prevvalue", item.Value);

                        LinkButton customLink = new LinkButton();
                        customLink.ID = "Custom" + gridRow.ID + "^" + gcd.GetName();
                        customLink.Text = "...";
                        customLink.EnableViewState = false;
                        // The handler returns false so the browser does not follow the link, and
                        // the client script handles the click.
                        customLink.Attributes.Add("onclick", "EG_OnCustomButtonClick(event);return false;");

                        if (UseAutoFormat)
                        {
                            var customCssClass = this.OwnAutoFormatImpl.GetCurrentAutoFormat().CustomButtonCssClass;
                            customLink.CssClass = customCssClass;
                        }
                        
                        cel.Controls.Add(ddl);
                        cel = new System.Web.UI.WebControls.TableCell();
                        cel.Controls.Add(customLink);
                        row.Cells.Add(cel);
                        t.Rows.Add(row);
                        cell.Controls.Add(t);
                    }
                    else // branch for column listing instead of textbox+custom button
                    {
                        // Otherwise a FilterBox lists the column's values; its ID uses "$" instead
                        // of "^" between the row ID and the column name.
                        FilterBox fb = new FilterBox(this, gcd, TopLevelGroupOptions.AllowActiveFilteringMode, this.ClientID);
                        fb.ID = gridRow.ID + "$" + gcd.GetName();
                        cell.Controls.Add(fb);
                    }

                    #endregion
                    break;

                case ("Image"):
                    #region Image
                    if (template == null)
                    {
                        // A non-empty ImageUrl takes priority. Otherwise CellValue is converted
                        // with ImageUtil.ConvertToImage, and if that yields null no image is
                        // added.
                        if (style.ImageUrl != String.Empty)
                        {
                            System.Web.UI.WebControls.Image image = new System.Web.UI.WebControls.Image();
                            image.EnableViewState = false;
                            image.ImageUrl = style.ImageUrl;
                            cell.Controls.Add(image);
                        }
                        else
                        {
                            object image = style.CellValue;
                            System.Drawing.Image indicator = Syncfusion.Windows.Forms.ImageUtil.ConvertToImage(image);
                            if (indicator != null)
                            {
                                // The new MemoryImageControl is given the cell, image size, size
                                // mode and page, and is not stored anywhere in this method.
                                new MemoryImageControl(cell, indicator, style.ImageSize, style.ImageSizeMode, this.Page);
                            }
                        }
                    }
                    else
                        InitTemplate(cell, template);
                    break;
                #endregion

            }
            string text = style.Text;
            // Style is applied after all content has been added. If the cell still has neither
            // text nor controls, a non-breaking space is added so the cell is not left empty.
            GridRenderUtils.InitCellFromStyle(cell, style, this.Page);
            if (cell.Text == String.Empty && cell.Controls.Count == 0)
            {
                cell.Controls.Add(new LiteralControl("&nbsp;") );
            }

            // Click and context-menu hooks are added only to cells of a real record, excluding row
            // and column headers, group indents and the add-new and current-cell rows.
            if (ClientSideOnContextMenu != string.Empty || ClientSideOnRecordClick != string.Empty)
            {
                if (style.CellType != "RowHeaderCell" && style.CellType != "ColumnHeaderCell" &&
                    style.TableCellIdentity.TableCellType != GridTableCellType.GroupIndentCell &&
                    gridRow.DisplayElement.Kind != DisplayElementKind.AddNewRecord &&
                    gridRow.DisplayElement.Kind != DisplayElementKind.CurrentCell &&
                    gridRow.Record != null)
                {
                    string id = String.Empty;
                    // An ID is only assigned when the cell has none yet. For ID "G", source index
                    // 5 and column "Name", the cell ID is "G_R5_td_Name", and the ClientID-based
                    // form is the one registered.
                    if (cell.ID == null)
                    {
                        cell.ID = ID + "_R" + gridRow.Record.GetSourceIndex() + "_td_" + gcd.GetName();
                        id = ClientID + "_R" + gridRow.Record.GetSourceIndex() + "_td_" + gcd.GetName();
                        Scripter.AddElementID(id);
                    }
                    string clientControlId = GetActualClientObjectId();
                    // If a context menu handler is configured, an oncontextmenu event calling
                    // OnContextMenu is registered; otherwise only the record click handler is set,
                    // and an oncontextmenu attribute calling OnRecordRightClick is added.
                    if (ClientSideOnContextMenu != string.Empty)
                    {
                        Scripter.AddElementEvent(id, "oncontextmenu", String.Format("{0}.OnContextMenu( this, event )", clientControlId));
                    }
                    else
                        Scripter.AddElementAttribute(id, "oncontextmenu", String.Format("{0}.OnRecordRightClick( this, event )", clientControlId));
                }                    
            }
            // In fixed table layout at run time, cells get overflow hidden when the request's
            // browser reports "Firefox".
            if (this.TableLayoutMode == Grid.Grouping.TableLayoutMode.Fixed &&
                !this.DesignTime && Page.Request.Browser.Browser == "Firefox")
            {
                cell.Style.Add(System.Web.UI.HtmlTextWriterStyle.Overflow, "hidden");
            }
        }

        /// <summary>
        /// Checks if cell should be editable
        /// </summary>
        /// <param name="gcd">GridColumDescriptor info that is connected with cell</param>
        /// <returns>true if cell should be editable</returns>
        private bool ShouldCellBeEditable(GridColumnDescriptor gcd)
        {
            // A cell is editable only while the grid is editing, when either inline form edit mode
            // is off or FormEditCell exists, and when the column is null or not ReadOnly.
            return this.IsEditing && (!IsInlineFormEditMode() || FormEditCell != null) &&
                            (gcd == null || !gcd.ReadOnly);
        }

        /// <summary>
        /// Creates special fake container to ensure that databinding expressions
        /// of templates do not bubble up to other controls and get picked up there
        /// </summary>
        private void InitTemplate(Control cell, ITemplate template)
        {
            Control container = new Control();
            cell.Controls.Add(container);
            template.InstantiateIn(container);
        }

        private void InitRowHeaderCell(WebControl cell, Element rowElem, GridTableCellStyleInfo style, GridTable table)
        {
            // Every row header gets an image that starts as Images.Dummy; add-new record rows swap
            // it for the new-row image.
            HtmlImage img = new HtmlImage();
            img.Attributes.Add("alt", "");
            img.Style.Add("overflow", "hidden");
            img.Style.Add("vertical-align", "middle"); 
            img.Src = Images.Dummy;
            
            if (rowElem.Kind == DisplayElementKind.AddNewRecord)
            {
                img.Src = Images.GetNewRow();
            }
            
            cell.Controls.Add(img);
        }

        /// <summary>
        /// Styling order: with auto-format the inner label gets style.CssClass plus "Text" (for
        /// example "HeaderCell" becomes "HeaderCellText"); at design time inline column-header
        /// styles are used; otherwise the inner label class is set only when the style has a CSS
        /// class.
        /// </summary>
        private HeaderControl CreateHeaderControl(GridTableCellStyleInfo style, VerticalAlign vAlign, GridColumnDescriptor gcd, bool isGrouped, GridTable table, string key)
        {
            HeaderControl headerControl = CreateHeaderControl(style.Text, style.ImageUrl, vAlign, gcd, isGrouped, table, key);

            if (UseAutoFormat)
            {
                headerControl.SetCssToInnerLabel(style.CssClass + "Text");
            }
            else
            if(DesignTime)
                AddStyleAttributes(headerControl.Style, GetColumnHeaderStyleAttributes());
            else if (!string.IsNullOrEmpty(style.CssClass))
                headerControl.SetCssToInnerLabel(style.CssClass + "Text");

            return headerControl;
        }

        private HeaderControl CreateHeaderControl(string text, string imageUrl, VerticalAlign vAlign, GridColumnDescriptor gcd, bool isGrouped, GridTable table, string key)
        {
            // The key passed in becomes the control's key; InitCell passes the header's client ID.
            var headerControl = new HeaderControl(this, key);

            // Column width comes from the descriptor only for ungrouped headers; grouped headers
            // keep the control's default width.
            if(!isGrouped)
                headerControl.ColumnWidth = gcd.Width;

            headerControl.VerticalAlign = vAlign;

            headerControl.Text = text;

            #region Sorting indicators anf grouping
            // Ungrouped columns show a sort image only when SortedColumns has an entry for the
            // column, and grouped columns take the sort direction of their GroupedColumns entry. A
            // non-empty imageUrl below then replaces either image.
            if ((object)gcd != null)
            {
                if (!isGrouped)
                {
                    if (gcd.TableDescriptor.SortedColumns[gcd.Name] != null)
                        headerControl.SortingImgSrc = GetSortImage(gcd.TableDescriptor.SortedColumns[gcd.MappingName].SortDirection);
                }
                else
                {
                    headerControl.SortingImgSrc = GetSortImage(table.TableDescriptor.GroupedColumns[gcd.MappingName].SortDirection);
                }
            }

            //to paint header of columns that haven't sorting feature
            if (imageUrl != null && imageUrl != String.Empty)
                headerControl.SortingImgSrc = imageUrl;

            // The grouping button appears only when ShowHeaderGroupingIndicators is on and the
            // column allows grouping. Its ID is the control's ID, "+" and the group button key,
            // its CSS class is the ID plus "GB", and ungrouped headers get Images.Grouped.
            if (this.ShowHeaderGroupingIndicators && gcd.AllowGroupByColumn)
            {

                headerControl.GroupingBtnId = this.ID.ToString() + "+" + Utils.GetGroupButtonKey(table, gcd);
                headerControl.GroupingBtnOnClick = "EG_OnGBCl(event)";
                headerControl.GroupingImgSrc = (!isGrouped) ? Images.Grouped : Images.Ungrouped;
                headerControl.GroupingBtnClass = this.ID + "GB";
            }
            #endregion
            // The header fills its cell, and EnsureControls runs before the control is returned to
            // be added to the cell.
            headerControl.Width = Unit.Percentage(100);
            headerControl.EnsureControls();
            return headerControl;
        }

        /// <summary>
        /// Builds the edit form for the current record inside FormEditCell: an optional caption
        /// row, then one row of columnNumber placeholder tables. Each field goes into the table
        /// chosen by its column's EditFormColumnIndex, with a label cell and an editor cell made by
        /// CreateCell and InitCell, and the whole table is data-bound at the end.
        /// </summary>
        private void InitDefaultEditModeForm()
        {
            var table = CurrentRow.Record.ParentTable as GridTable;
            var rowElem = this.CurrentTable.CurrentElement;
            // rowIndex is the position of the current element in the record's child table display
            // elements; it is used to fetch that element again and as the row for
            // GetTableCellStyle.
            var rowIndex = CurrentRow.Record.ParentChildTable.DisplayElements.IndexOf(rowElem);
            var currRowElem = CurrentRow.Record.ParentChildTable.DisplayElements[rowIndex];
            var gridTableDescriptor = table.TableDescriptor;
            int colCount = gridTableDescriptor.GetColCount();
            int colIndentCount = gridTableDescriptor.GetColumnIndentCount();
            var columnNumber = gridTableDescriptor.EditFormSettings.ColumnNumber;

            var captionCssClass = string.Empty;
            var columnCssClass = string.Empty;
            var fieldCssClass = string.Empty;
            if (UseAutoFormat)
            {
                var format = this.OwnAutoFormatImpl.GetCurrentAutoFormat();
                captionCssClass = format.EditFormCaptionCssClass;
                columnCssClass = format.EditFormColumnCssClass;
                fieldCssClass = format.EditFormFieldCssClass;
            }

            // colTables has exactly columnNumber slots; with a ColumnNumber of 0 any field that
            // reaches the placement check below throws.
            var colTables = new System.Web.UI.WebControls.Table[columnNumber];
            var div = new HtmlGenericControl("div");
            FormEditCell.Controls.Add(div);
            var tbl = new System.Web.UI.WebControls.Table();

            //make editmode header as wide as possible
            tbl.Width = Unit.Percentage(100);
            var row = (TableRow) null;
            var cel = (TableCell) null;
            GridTableCellStyleInfo styleInfo = null;
            // The caption row is only added when CaptionDataField is set. The field's text fills
            // CaptionFormatString, for example "Edit {0}" with text "42" gives "Edit 42", and the
            // cell spans all columnNumber columns.
            if (gridTableDescriptor.EditFormSettings.CaptionDataField != string.Empty)
            {
                cel = new TableCell();
                row = new TableRow();
                
                styleInfo = table.GetTableCellStyle(CurrentRow.Record, gridTableDescriptor.EditFormSettings.CaptionDataField);

                cel.Text = String.Format(gridTableDescriptor.EditFormSettings.CaptionFormatString, styleInfo.Text);
                cel.CssClass = captionCssClass;
                cel.Width = Unit.Percentage(100);
                cel.Height = Unit.Percentage(100);
                cel.ColumnSpan = columnNumber;
                row.Cells.Add(cel);
                tbl.Rows.Add(row);
            }

            //make table row wit cells that will have inner tables for setting 'stacked' fields
            row = new TableRow();
            tbl.Rows.Add(row);

            //make (already configured) number of table placeholders 
            for (int i = 0; i < columnNumber; i++)
            {
                cel = new TableCell();
                row.Cells.Add(cel);

                //make table that will contain all fields
                var colTable = new System.Web.UI.WebControls.Table();
                colTable.CssClass = columnCssClass;
                colTable.Width = Unit.Percentage(100);
                colTable.Height = Unit.Percentage(100);
                colTables[i] = colTable;
                cel.Controls.Add(colTable);
            }

            div.Controls.Add(tbl);

            // The loop starts at colIndentCount so indent columns are skipped; row header and
            // push-button cells are skipped too.
            for (int j = colIndentCount; j < colCount; j++)
            {
                styleInfo = table.GetTableCellStyle(rowIndex, j);

                if (styleInfo.CellType == "RowHeaderCell" || styleInfo.CellType == "PushButton")
                    continue;

                var currColDesc = table.GetColumnDescriptorAt(currRowElem, j);
                if (currColDesc != null)
                {
                    row = new TableRow();
                    // EditFormColumnIndex must be between 0 and columnNumber - 1. With
                    // columnNumber 2, indexes 0 and 1 are placed, while 2 or -1 throws an
                    // exception naming the column's header text.
                    if ((currColDesc.EditFormColumnIndex < columnNumber) && (currColDesc.EditFormColumnIndex > -1))
                    {
                        colTables[currColDesc.EditFormColumnIndex].Rows.Add(row);
                    }
                    else
                    {
                        throw new System.Exception(String.Format("EditFormColumnIndex for column \"{0}\" is wrong", currColDesc.HeaderText));
                    }

                    //add header cell, i.e. column label
                    cel = new TableCell();
                    cel.Text = currColDesc.HeaderText;
                    row.Cells.Add(cel);
                    row.CssClass = fieldCssClass;

                    //add record cell depending on current table layout
                    cel = CreateCell(styleInfo, currRowElem, currColDesc, null, CurrentRow, table);
                    // The style's CSS class is cleared before InitCell, so the field's look comes
                    // from the row's fieldCssClass set above.
                    styleInfo.CssClass = string.Empty;
                    InitCell(cel, styleInfo, currRowElem, currColDesc, null, CurrentRow, table);
                    var ccount = cel.Controls.Count;
                    row.Cells.Add(cel);
                }
            }
            // DataBind on the form table binds the controls and templates that InitCell placed
            // inside it.
            tbl.DataBind();
        }

        #endregion
    }
}
