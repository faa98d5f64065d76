/*
 * Supplies one part of a grouping grid web control: the Excel-like edit mode plus a set of
 * configuration properties. ProcessEdit takes a JSON batch of client cell edits and writes each
 * accepted value into a record field or a column header, between one BeginEdit and EndEdit on the
 * current table. createEEHidden reads the cell-type names held in CellTypesCollection, which
 * ResolveCellTypeList fills, and builds a hidden panel holding one editor control per recognized
 * type. Many properties keep their values in ViewState and remove the key, or store null, when
 * given the default, so the getter's fallback supplies that default on later reads. Other
 * properties use plain fields or hand off to the base callback helper.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Reflection;
using Syncfusion.Grouping;

using Syncfusion.Windows.Forms;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Internal;
using Syncfusion.Windows.Forms.Grid;
using System.Web.Caching;
using System.Xml.Serialization;
using System.Text;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using System.Web.Script.Serialization;
using System.Web.Configuration;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// The Syncfusion GroupingGrid for ASP.NET presents a grid on an HTML page that also provides
    /// a group drop area, where users can drag columns to group the records
    /// in the data. Users can customize the grid at runtime, grouping, sorting, filtering,
    /// connecting to a <see cref="System.Data.DataSet"/>,
    /// resizing columns and rows,  editing cell values,  printing... and so much more!
    /// </summary>
    /// <remarks>
    /// <para>
    /// Developers can easily use the <strong>GroupingGridControl</strong> to
    /// their web pages, where users need to include data from the database or display
    /// a collection of objects through the designer support provided
    /// in Microsoft Visual Studio .NET.
    /// In addition to the programmability and ease-of-use, the designer support lets authors see at
    /// design-time how the grid looks.
    /// </para>
    /// <para>
    /// To create a web page with the grid, just drag the GroupingGridControl to the form and
    /// then customize the grid appearance by using the Property Grid. 
    /// </para>
    /// </remarks>
    /// <seealso cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.GridTableDescriptor"/>
    /// <example>
    /// To create a web page with a GroupingGridControl, use this code:
    /// 
    /// Response.Clear()
    /// Response.Write("<html> <header runat=""server""> </header> <body runat=""server""> " &amp; Environment.NewLine _
    ///                  &amp;"<form method=""post"" action=""gettingStarted.aspx"" id=""form1""> " &amp; Environment.NewLine _
    ///                  &amp;"<div> " &amp; Environment.NewLine _
    ///                  &amp;"<syncfusion:gridgroupingcontrol runat='server'></syncfusion:gridgroupingcontrol> " _
    ///                  &amp; Environment.NewLine&amp;"<div> </div> " &amp; Environment.NewLine _
    ///                  &amp;"</div> " &amp; Environment.NewLine _
    ///                  &amp;"</form> " &amp; Environment.NewLine _
    ///                  &amp;"</body> " &amp; Environment.NewLine _
    ///                  &amp;"</html>")
    /// Response.ContentType = "text/html"
    /// Response.ContentEncoding = System.Text.Encoding.UTF8
    /// Response.Write(Response.ContentEncoding.GetString(Response.ContentEncoding.GetPreamble()))
    /// 
    /// </example>
    [ToolboxData("<{0}:GridGroupingControl runat=server></{0}:GridGroupingControl>")]
    [ToolboxBitmap(typeof(GridGroupingControl), "ToolboxIcons.GridGroupingControl.bmp")]
    [Designer(typeof(Syncfusion.Web.UI.WebControls.Grid.Grouping.Design.GridGroupingWebControlDesigner),typeof(System.ComponentModel.Design.IDesigner))]
    [System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Assert, Name = "FullTrust")]
    public partial class GridGroupingControl : Syncfusion.Web.UI.WebControls.Shared.Common.CallbackDataBoundControl,
        Syncfusion.Web.UI.WebControls.Shared.Common.IAutoFormat,
        IPagingContainer,
        System.Web.UI.WebControls.IPageableItemContainer,
        IImagePropertiesOwner,
        IPropertiesCollectionOwner,
        IOptionsOwner,
        IPostBackEventHandler,
        ICustomTypeDescriptor, ITableEventsTarget, IScriptProviderService
    {
        #region private fields
        private const string c_sDefaultWaitingPopupText = "Loading...";
        private const string c_sColumnSizerSuffix = "ColumnSizer";
        internal const string GridVirtualDir = "/Syncfusion_6_4_0_15/Resources/GroupingGridWeb/";
        internal const string ImagesDir = "Images/";
        internal const string ScriptsDir = "Scripts/";

        /// <summary>
        /// Backing store for CellTypesCollection, keyed by cell-type name with a list of range
        /// strings per type. It stays null until that getter first runs, so code that reads the
        /// field directly can still see null.
        /// </summary>
        internal Dictionary<string, List<string>> celldic;
        
        private bool m_bIsPrinting = false;

        private SortColumnDescriptorCollection m_scdcStoredSortedColumns = null;

        // the engine holding the memory data
        private GridEngine engine;
        private bool m_bControlsCreated;

        private System.Web.UI.WebControls.Table tableButtonBarUp = null;
        private System.Web.UI.WebControls.Table tableButtonBarDown = null;
        private System.Web.UI.WebControls.Table topLevelTable = null;

        private Options options;
        private Images images;

	    private ButtonTooltips buttonTooltips;

        private PreRenderingContext m_prcContext;
        private GroupingGridWebResourceManager ggwrmWebResourceManager;

        private bool m_bRequiresBindToNull = false;

        #region AutoFormat Support
            private GridAutoFormatImpl m_mafAutoFormatImpl;
        #endregion

        #region SourceLisDataSource support for datasource === generic IList.
        private SourceListDataSource m_slds = null;
        
        internal Record CorrectParentRecord = null;
        #endregion

        private PageInfoCollection pic;

        private GridFormEditCell curFormEditCell;

        // The utility object which scrolls the child elements in the
        // ShowRowHeader table
        private Syncfusion.Web.UI.WebControls.Shared.TableScroller tableScroller;

        /// <summary>
        /// Backing field for CurrentRow; the property setter decides when a new row replaces it.
        /// </summary>
        private GridRow _currentRow = null;

        //Given to make current record visible when clickin buttons of the button bars.
        private bool ensureCurrentRecordVisible = false;

        #region AfterSomeWorkHasBeenDone flags
        internal bool recordUpdateUnsuccessful = false;
        bool ismultiRowTableShown = false;
        #endregion
        #endregion
        #region vars

        private ButtonBarCollection buttonBars = null;

        // Each button has a template which is instantiated
        private ITemplate barBtnTemplate = null; // Initial button bar template

        // Drop area template.
        private ITemplate groupDropAreaTemplate = null; // Group drop area template
        #endregion

        private bool forceFocusOnGrid = false;
        private bool nestedTableRendered;

        #region Event handler fields
        private OnSearchTextEventHandler onSearchTextHandler;

        private ButtonBar pagerBar;
        private ButtonBar navigatorBar;

        private CreateEngineEventHandler createEngineHandler;
        private FieldValueEventHandler resolveFieldValueHandler;
        private FieldValueEventHandler resolveRecordValueHandler;

        private ITableEventsTarget tableEventsTarget;

        private GroupEventHandler dropGroupAddedHandler;
        private GroupEventHandler dropGroupRemovedHandler;
        private TableEventHandler allDropGroupsRemovedHandler;
        private GroupEventHandler subGroupsCreatedHandler;
        private DisplayElementChangedEventHandler changedHandler;
        private TableListChangedEventHandler childTableListChangedHandler;
        private SelectedRecordsChangedEventHandler selectedRecordsChangedHandler;
        private RecordChangedEventHandler currentRecordContextChangedHandler;
        private RecordEventHandler recordAddingHandler;
        private RecordChangedEventHandler currentRecordChangedHandler;
        private GroupEventHandler currentChangedHandler;
        private TableEventHandler recordsDeletedHandler;
        private DisplayElementChangingEventHandler changingHandler;
        private TableEventHandler recordsDeletingHandler;
        private CurrentRecordContextChangeEventHandler currentRecordContextChangingHandler;
        private RecordEventHandler recordRemovedHandler;
        private RecordValueChangedEventHandler recordValueChangedHandler;
        private RecordEventHandler recordRemovingHandler;
        private TableEventHandler allRecordsDeletedHandler;
        private RecordValueChangingEventHandler recordValueAcceptingHandler;
        private TableEventHandler mustReleaseCaptureChangedHandler;
        private GroupEventHandler childTableCreatedHandler;
        private RecordEventHandler recordDeletingHandler;
        private ExceptionRaisedEventHandler exceptionRaisedHandler;
        private RecordEventHandler recordDeletedHandler;
        private GroupEventHandler subGroupsRemovedHandler;
        private SelectedRecordsChangedEventHandler selectedRecordsChangingHandler;
        private TableListChangedEventHandler childTableListChangingHandler;
        private TableEventHandler tableResetHandler;
        private RecordEventHandler recordAddedHandler;
        private GroupEventHandler dropGroupMovedHandler;
        private GroupEventHandler groupBeginHandler;
        private GroupEventHandler groupEndHandler;

        internal PropertyDescriptorCollection pdcCache;
        private PropertyDescriptorCollection typeProperties;

        private GridDataSourceControlRowUpdateEventHandler dataSourceControlRowUpdatingHandler;
        private GridDataSourceControlRowUpdatedEventHandler dataSourceControlRowUpdatedHandler;
        private GridDataSourceControlRowDeleteEventHandler dataSourceControlRowDeletingHandler;
        private GridDataSourceControlRowDeletedEventHandler dataSourceControlRowDeletedHandler;
        private GridDataSourceControlRowAddingEventHandler dataSourceControlRowAddingHandler;
        private GridDataSourceControlRowAddedEventHandler dataSourceControlRowAddedHandler;

        private GridTableQueryCoveredRangeEventHandler tableControlQueryCoveredRangeHandler;
        private GridTableCellStyleInfoEventHandler tableControlCellStyleInfoResolvingHandler;

        private GridCellTextEventHandler resolveCellTextHandler;
        private GridCellTextEventHandler filterCellTextHandler;
        private GridCellTextEventHandler queryCellTextHandler;
        private GridCellTextEventHandler queryUnformattedCellTextHandler;
        private GridCellTextEventHandler saveCellTextHandler;
        #endregion

        private Syncfusion.Web.UI.WebControls.Grid.Grouping.Design.GridGroupingWebControlDesigner designer;
        private XmlSerializer xmlSerializer;
        private bool isOnLoad;
        private JScriptSerializer scripter;
        private GridGroupingControl.BeforeRenderEventHandler beforeRenderHandler;

        /// <summary>
        /// Holds the index of the cell being processed.
        /// </summary>
        public string cellindex;

        private bool inEnsureDataBound;
        private bool _isAlreadyPaged;

        #region Excel edit mode

        /// <summary>
        /// Gets or sets the cell ranges per cell type used by the Excel-like edit mode.
        /// </summary>
        internal Dictionary<string, List<string>> CellTypesCollection
        {
            // Creates the dictionary on first read, so callers such as ResolveCellTypeList never
            // have to check for null.
            get
            {
                if (celldic == null)
                    celldic = new Dictionary<string, List<string>>();
                return celldic;
            }
            set
            {
                // Accepts null; the next read then replaces it with a new empty dictionary, and
                // any earlier entries are gone.
                celldic = value;
            }
        }

        /// <summary>
        /// Appends one range string to the list kept for a cell type and creates that list on first
        /// use. For example, calling it with ("TextBox", "A") and then ("TextBox", "B") on an empty
        /// collection leaves TextBox mapped to ["A", "B"]. Duplicate ranges are not filtered out,
        /// so the same string can appear twice.
        /// </summary>
        private void ResolveCellTypeList(string cellType, string rangeInfo)
        {
            if (!CellTypesCollection.ContainsKey(cellType))
                CellTypesCollection.Add(cellType, new List<string>());
            List<string> ranges = CellTypesCollection[cellType];
            ranges.Add(rangeInfo);
            CellTypesCollection.Remove(cellType);
            CellTypesCollection.Add(cellType, ranges);
        }

        /// <summary>
        /// Applies a batch of client edits to the current table. editData must be a JSON array of
        /// pairs: a cell reference and the new value. A reference such as "R3:C2" sets field 2 of
        /// record 3, and a reference whose row part is "H" sets a column's header text. An entry
        /// that cannot be parsed or is out of range is skipped without an error, and the rest of
        /// the batch still runs.
        /// </summary>
        private void ProcessEdit(string editData)
        {
            // DeserializeObject returns an object array for a JSON array, which the Array cast
            // accepts. Any other top-level JSON yields null here, and the method returns before
            // BeginEdit is called.
            Array edits = new JavaScriptSerializer().DeserializeObject(editData) as Array;
            if (edits == null)
                return;
            // Every accepted change happens between this BeginEdit and the EndEdit below. Skipped
            // entries only continue the loop, so EndEdit is still reached after them.
            CurrentTable.BeginEdit();
            for (int index = 0; index < edits.Length; index++)
            {
                Array edit = edits.GetValue(index) as Array;
                // An entry must be an array with at least two non-null items: item 0 is the cell
                // reference and item 1 is the value. Extra items are ignored.
                if (edit == null || edit.Length < 2 || edit.GetValue(0) == null || edit.GetValue(1) == null)
                    continue;
                // Trim removes R and C characters only at the two ends of the whole string, and
                // Split then separates the row and column parts. For example, "R3:C2" becomes
                // "3:C2" and then ["3", "C2"], and "H:C4" becomes ["H", "C4"]. A reference without
                // a colon gives a single part and is skipped.
                string[] cellParts = edit.GetValue(0).ToString().Trim('R', 'C').Split(':');
                if (cellParts.Length < 2)
                    continue;
                string value = edit.GetValue(1).ToString();
                int columnIndex;
                // The column part still carries its leading C, as in "C2", so it is trimmed again
                // before parsing. A column part that is not numeric skips the entry.
                if (!int.TryParse(cellParts[1].Trim('C'), out columnIndex))
                    continue;
                // When a row header is shown, client column numbers include that header column, so
                // one is subtracted. For example, C2 maps to descriptor column 1, and C0 becomes
                // -1 and is rejected by the check below.
                if (this.TableOptions.ShowRowHeader)
                    columnIndex--;
                // Keeps the index within TableDescriptor.Columns, so the indexer below cannot go
                // out of range for either record or header edits.
                if (columnIndex < 0 || columnIndex >= TableDescriptor.Columns.Count)
                    continue;
                // Any row part other than "H" is treated as a record index into
                // CurrentTable.Records.
                if (cellParts[0] != "H")
                {
                    RecordsInTableCollectionBase records = (RecordsInTableCollectionBase)CurrentTable.Records;
                    int recordIndex;
                    // The row part must parse as an int between 0 and Records.Count - 1. For
                    // example, with 5 records, "5" and "-1" are both skipped.
                    if (!int.TryParse(cellParts[0], out recordIndex) || recordIndex < 0 || recordIndex >= records.Count)
                        continue;
                    // The record is cast through object to GridRecord; an element of any other
                    // type makes this cast throw InvalidCastException.
                    GridRecord record = (GridRecord)(object)records[recordIndex];
                    // The column descriptor's string form is passed to SetValue as the field name,
                    // and the value is always passed as the string the client sent.
                    record.SetValue(TableDescriptor.Columns[columnIndex].ToString(), value);
                }
                else
                {
                    // Header edits change only the descriptor's HeaderText; no record is touched.
                    TableDescriptor.Columns[columnIndex].HeaderText = value;
                }
            }
            CurrentTable.EndEdit();
        }

        /// <summary>
        /// Builds a panel of hidden editor controls, one kind per cell-type key in the given
        /// dictionary, and adds it to this control's child controls. Only the keys are read here;
        /// the range lists are not used. Each editor has an ID built from this control's ID, or
        /// from its ClientID for combo boxes, so each one can be found by a fixed name. The panel
        /// and most editors turn off view state, so they are rebuilt on each request rather than
        /// restored.
        /// </summary>
        private void createEEHidden(Dictionary<string, List<string>> cell)
        {
            Panel hiddenPanel = new Panel();
            hiddenPanel.EnableViewState = false;
            hiddenPanel.ID = this.ID + "_HiddenPanel";
            // Both the panel and most editors get a z-index of 10000 and hidden visibility, so
            // they render invisibly and stack above the grid content.
            hiddenPanel.Style.Add(HtmlTextWriterStyle.ZIndex, "10000");
            hiddenPanel.Style.Add(HtmlTextWriterStyle.Visibility, "hidden");

            HtmlImage columnEditImage = new HtmlImage();
            columnEditImage.ID = this.ID + "_ColumnEditImage";
            columnEditImage.Alt = "";
            columnEditImage.Style.Add(HtmlTextWriterStyle.Visibility, "hidden");
            // The column edit image URL comes from an embedded resource via GetImage.
            columnEditImage.Src = GetImage("coleditpop.gif");
            hiddenPanel.Controls.Add(columnEditImage);

            // All editors that take a CSS class share the current auto-format's base class, so
            // they match the grid's chosen format.
            GridAutoFormatSettingBase autoFormat = OwnAutoFormatImpl.GetCurrentAutoFormat();
            string baseCssClass = autoFormat.BaseCssClass;

            foreach (KeyValuePair<string, List<string>> cellType in cell)
            {
                // Only the seven keys below produce controls; any other cell-type name is passed
                // over silently.
                switch (cellType.Key)
                {
                    case "TextBox":
                    {
                        TextBox textBox = new TextBox();
                        textBox.ID = this.ID + "_HiddenEETextBox";
                        textBox.Style.Add(HtmlTextWriterStyle.Visibility, "hidden");
                        textBox.Style.Add(HtmlTextWriterStyle.ZIndex, "10000");
                        textBox.ToolTip = "TextBox";
                        textBox.CssClass = baseCssClass;
                        textBox.EnableViewState = false;
                        hiddenPanel.Controls.Add(textBox);
                        break;
                    }
                    case "MonthCalendar":
                    {
                        Syncfusion.Web.UI.WebControls.Shared.DropDownCalendarControl calendar = new Syncfusion.Web.UI.WebControls.Shared.DropDownCalendarControl();
                        calendar.ID = this.ID + "_HiddenEEMonthCalendar";
                        calendar.Style.Add(HtmlTextWriterStyle.Visibility, "hidden");
                        calendar.Style.Add(HtmlTextWriterStyle.ZIndex, "10000");
                        calendar.ToolTip = "MonthCalendar";
                        calendar.Width = Unit.Pixel(70);
                        calendar.BorderWidth = Unit.Pixel(0);
                        calendar.CssClass = baseCssClass;
                        calendar.Format = Syncfusion.Web.UI.WebControls.Shared.DateTimeFormatType.ShortDate;
                        hiddenPanel.Controls.Add(calendar);
                        break;
                    }
                    case "ComboBox":
                    {
                        // Creates one drop-down per entry in ComboBoxCollection, not one per
                        // range. The entry key becomes part of the ID, so each list of items gets
                        // its own editor.
                        foreach (KeyValuePair<string, List<string>> comboItems in ComboBoxCollection)
                        {
                            DerivedDropDownList comboBox = new DerivedDropDownList();
                            comboBox.ID = this.ClientID + "_" + comboItems.Key + "_HiddenEEComboBox";
                            comboBox.Style.Add(HtmlTextWriterStyle.Visibility, "hidden");
                            comboBox.Style.Add(HtmlTextWriterStyle.ZIndex, "10000");
                            comboBox.ToolTip = "ComboBox";
                            comboBox.EnableViewState = false;
                            comboBox.CssClass = baseCssClass;
                            // Binds the list of strings as the items, and DataBind fills the
                            // drop-down immediately.
                            comboBox.DataSource = comboItems.Value;
                            comboBox.DataBind();
                            hiddenPanel.Controls.Add(comboBox);
                        }
                        break;
                    }
                    case "CheckBox":
                    {
                        CheckBox checkBox = new CheckBox();
                        checkBox.ID = this.ID + "_HiddenEECheckBox";
                        checkBox.Style.Add(HtmlTextWriterStyle.Visibility, "hidden");
                        checkBox.ToolTip = "CheckBox";
                        checkBox.EnableViewState = false;
                        hiddenPanel.Controls.Add(checkBox);
                        break;
                    }
                    case "NumericUpDown":
                    {
                        Syncfusion.Web.UI.WebControls.Shared.NumericTextBox numericBox = new Syncfusion.Web.UI.WebControls.Shared.NumericTextBox();
                        numericBox.ID = this.ID + "_HiddenEENumericUpDown";
                        // Besides its ID, the numeric box gets a client object id made of "cobj"
                        // and the ClientID-based name.
                        numericBox.ClientObjectId = "cobj" + this.ClientID + "_HiddenEENumericUpDown";
                        numericBox.Style.Add(HtmlTextWriterStyle.Visibility, "hidden");
                        numericBox.ToolTip = "NumericUpDown";
                        numericBox.CssClass = baseCssClass;
                        // The numeric editor starts at 0 and shows whole numbers only, with no
                        // decimal digits.
                        numericBox.DecimalDigits = 0;
                        numericBox.EnableViewState = false;
                        numericBox.Width = Unit.Pixel(45);
                        numericBox.Value = 0d;
                        hiddenPanel.Controls.Add(numericBox);
                        break;
                    }
                    case "Currency":
                    {
                        Syncfusion.Web.UI.WebControls.Shared.CurrencyTextBox currencyBox = new Syncfusion.Web.UI.WebControls.Shared.CurrencyTextBox();
                        currencyBox.ID = this.ID + "_HiddenEECurrency";
                        currencyBox.Style.Add(HtmlTextWriterStyle.Visibility, "hidden");
                        currencyBox.ToolTip = "Currency";
                        currencyBox.CssClass = baseCssClass;
                        currencyBox.Width = Unit.Pixel(60);
                        currencyBox.BorderWidth = Unit.Pixel(0);
                        currencyBox.EnableViewState = false;
                        hiddenPanel.Controls.Add(currencyBox);
                        break;
                    }
                    case "MaskEdit":
                    {
                        // Creates one masked box per MaskCollection entry. The key goes into the
                        // ID and the value becomes the mask.
                        foreach (KeyValuePair<string, string> mask in MaskCollection)
                        {
                            Syncfusion.Web.UI.WebControls.Shared.MaskedEditTextBox maskBox = new Syncfusion.Web.UI.WebControls.Shared.MaskedEditTextBox();
                            maskBox.ID = this.ID + "_" + mask.Key + "_HiddenEEMaskEdit";
                            maskBox.Style.Add(HtmlTextWriterStyle.Visibility, "hidden");
                            maskBox.ToolTip = "MaskEdit";
                            maskBox.Mask = mask.Value;
                            maskBox.CssClass = baseCssClass;
                            maskBox.BorderWidth = Unit.Pixel(0);
                            maskBox.Width = Unit.Pixel(70);
                            maskBox.EnableViewState = false;
                            hiddenPanel.Controls.Add(maskBox);
                        }
                        break;
                    }
                }
                this.Controls.Add(hiddenPanel);
            }
        }

        /// <summary>
        /// Returns the URL of an embedded image resource by adding resourceName to the Images
        /// resource prefix; for example, "coleditpop.gif" resolves under that prefix. It uses
        /// Page.ClientScript, so it needs the control to be on a page.
        /// </summary>
        private string GetImage(string resourceName)
        {
            return this.Page.ClientScript.GetWebResourceUrl(typeof(GridGroupingControl), "Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources.Images." + resourceName);
        }

        /// <summary>
        /// Search text kept in ViewState. A missing entry reads back as an empty string, never
        /// null.
        /// </summary>
        private string SearchTextBoxValue
        {
            get
            {
                string value = this.ViewState["SearchTextBoxValue"] as string;
                if (value != null)
                    return value;
                return string.Empty;
            }
            set
            {
                // An empty value removes the key instead of storing it, so ViewState carries no
                // entry for an empty search.
                if (Syncfusion.Web.UI.WebControls.Shared.Utilities.IsStringEmpty(value))
                {
                    this.ViewState.Remove("SearchTextBoxValue");
                    return;
                }
                this.ViewState["SearchTextBoxValue"] = value;
            }
        }
        #endregion

        #region properties

        /// <summary>
        /// Gets or sets a value indicating whether columns can be resized on the client side.
        /// </summary>
        [Description("Enables/disables client-side column resizing")]
        [DefaultValue(true)]
        public bool ClientSideColumnResizing
        {
            // A missing entry means true. The setter always stores the value, including true, so
            // the key is never removed once set.
            get
            {
                if (this.ViewState["ClientSideColumnResizing"] == null)
                    return true;
                return (bool)this.ViewState["ClientSideColumnResizing"];
            }
            set
            {
                this.ViewState["ClientSideColumnResizing"] = value;
            }
        }

        /// <summary>
        /// Gets or sets the client side function to call on right-clicking a cell.
        /// </summary>
        [Description("Specifies the client side function to call, on right-clicking the cell.")]
        [Bindable(true)]
        [Browsable(true)]
        [DefaultValue("")]
        [Category("Behavior")]
        public string ClientSideOnContextMenu
        {
            get
            {
                // This getter and setter, like those of the other client handler properties here,
                // use a plain field and do not touch ViewState.
                return m_sClientSideOnContextMenu;
            }
            set
            {
                m_sClientSideOnContextMenu = value;
            }
        }

        /// <summary>
        /// Gets or sets the client side function to call when the record selection changes.
        /// </summary>
        [DefaultValue("")]
        [Browsable(true)]
        [Bindable(true)]
        [Category("Behavior")]
        [Description("Specifies the client side function to call, when record selection is changed.")]
        public string ClientSideOnSelectionChanged
        {
            get
            {
                return m_sClientSideOnSelectionChanged;
            }
            set
            {
                // Assigns only when the value differs, which leaves the same result as a plain
                // assignment.
                if (m_sClientSideOnSelectionChanged != value)
                    m_sClientSideOnSelectionChanged = value;
            }
        }

        /// <summary>
        /// Gets or sets the client side function to call when a record is clicked.
        /// </summary>
        [Bindable(true)]
        [Category("Behavior")]
        [Browsable(true)]
        [DefaultValue("")]
        [Description("Specifies the client side function to call, when record is clicked.")]
        public string ClientSideOnRecordClick
        {
            get
            {
                return m_sClientSideOnRecordClick;
            }
            set
            {
                if (m_sClientSideOnRecordClick != value)
                    m_sClientSideOnRecordClick = value;
            }
        }

        /// <summary>
        /// Gets or sets the client side function to call when a record is hovered.
        /// </summary>
        [Description("Specifies the client side function to call, when record is hovered.")]
        [DefaultValue("")]
        [Browsable(true)]
        [Category("Behavior")]
        [Bindable(true)]
        public string ClientSideOnRowMouseOver
        {
            get
            {
                return _sClientSideOnRowMouseOver;
            }
            set
            {
                if (_sClientSideOnRowMouseOver != value)
                    _sClientSideOnRowMouseOver = value;
            }
        }

        /// <summary>
        /// Gets or sets the client side function to call when the mouse leaves a record.
        /// </summary>
        [Description("Specifies the client side function to call, when record is hovered out.")]
        [Browsable(true)]
        [Category("Behavior")]
        [Bindable(true)]
        [DefaultValue("")]
        public string ClientSideOnRowMouseOut
        {
            get
            {
                return _sClientSideOnRowMouseOut;
            }
            set
            {
                if (_sClientSideOnRowMouseOut != value)
                    _sClientSideOnRowMouseOut = value;
            }
        }

        /// <summary>
        /// Gets or sets the client side function to call when rows are dragged.
        /// </summary>
        [Category("Behavior")]
        [DefaultValue("")]
        [Browsable(true)]
        [Bindable(true)]
        [Description("Specifies the client side function to call, when rows are dragged.")]
        public string ClientSideOnBeginDragRows
        {
            get
            {
                return _sClientSideOnBeginDragRows;
            }
            set
            {
                if (_sClientSideOnBeginDragRows != value)
                    _sClientSideOnBeginDragRows = value;
            }
        }

        /// <summary>
        /// Gets or sets the client side function to call when rows are dropped.
        /// </summary>
        [Description("Specifies the client side function to call, when rows are dropped.")]
        [Category("Behavior")]
        [DefaultValue("")]
        [Browsable(true)]
        [Bindable(true)]
        public string ClientSideOnRowsDropping
        {
            get
            {
                return _sClientSideRowsDropping;
            }
            set
            {
                // Unlike the neighboring handler properties, this setter assigns without comparing
                // first.
                _sClientSideRowsDropping = value;
            }
        }

        /// <summary>
        /// Gets or sets the client side function to call when a cell is clicked in the Excel edit mode.
        /// </summary>
        [DefaultValue("")]
        [Category("Behavior")]
        [Bindable(true)]
        [Browsable(true)]
        [Description("Specifies the client side function to call, when cell is clicked in the ExcelEditMode.")]
        public string ClientSideOnCellValidate
        {
            get
            {
                return m_sClientSideOnCellValidate;
            }
            set
            {
                if (m_sClientSideOnCellValidate != value)
                    m_sClientSideOnCellValidate = value;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the control is initializing.
        /// </summary>
        [Browsable(false)]
        public bool IsInitializing
        {
            get
            {
                // Read-only here; this property has no setter.
                return m_bIsInitializing;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether a loading indicator is shown while a callback is processed.
        /// </summary>
        [Category("Behavior")]
        [Description("Specifies whether a \"Loading...\" text and image should be shown on disabled element when the callback is being processed.")]
        [DefaultValue(false)]
        public bool ShowLoadingIndicatorOnCallback
        {
            get
            {
                // Stores nothing itself; it reads and writes the base class's
                // CallbackEnabler.ShowWaitingPopupOnCallback setting.
                return base.CallbackEnabler.ShowWaitingPopupOnCallback;
            }
            set
            {
                base.CallbackEnabler.ShowWaitingPopupOnCallback = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the first record is selected when the page loads.
        /// </summary>
        [DefaultValue(true)]
        [Category("Behavior")]
        [Description("Specifies whether first record must be selected automatically, when the page loads.")]
        public bool EnsureSelection
        {
            get
            {
                return m_bEnsureSelection;
            }
            set
            {
                m_bEnsureSelection = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the row height is kept while navigating pages.
        /// </summary>
        [DefaultValue(true)]
        [Category("Behavior")]
        [Description("Indicates whether to maintain the grid row height while navigating pages.")]
        public bool MaintainRowHeight
        {
            get
            {
                return m_bMaintainRowHeight;
            }
            set
            {
                m_bMaintainRowHeight = value;
            }
        }

        /// <summary>
        /// Gets or sets the user script that performs validation before a postback.
        /// </summary>
        [Description("User script that perform validation")]
        [DefaultValue("")]
        public string BeforePostback
        {
            get
            {
                // An unset entry reads back as an empty string rather than null.
                if (this.ViewState["BeforePostback"] == null)
                    return string.Empty;
                return (string)this.ViewState["BeforePostback"];
            }
            set
            {
                this.ViewState["BeforePostback"] = value;
            }
        }

        /// <summary>
        /// Gets or sets the number of rows that are frozen on top of the grid while scrolling is enabled.
        /// </summary>
        [Category("Layout")]
        [Description("Specifies the number of rows that are to be frozen on top the grid while scrolling is enabled.")]
        [DefaultValue(0)]
        public int FrozenRows
        {
            get
            {
                // A missing entry reads as 0, meaning no frozen rows.
                object fr = ViewState["FrozenRows"];
                if (fr == null)
                    return 0;
                return (int)fr;
            }
            set
            {
                // Negative counts are clamped to 0, and 0 removes the key. For example, setting -3
                // leaves no entry, and the getter returns 0.
                if (value < 0)
                    value = 0;
                if (value != 0)
                    this.ViewState["FrozenRows"] = value;
                else
                    this.ViewState.Remove("FrozenRows");
            }
        }

        /// <summary>
        /// Gets or sets the number of columns that are to be frozen to the left of the grid while scrolling is enabled.
        /// </summary>
        [Description("Specifies the number of columns that are to be frozen to the left of the grid while scrolling is enabled.")]
        [DefaultValue(0)]
        [Category("Layout")]
        public int FrozenColumns
        {
            get
            {
                object fc = ViewState["FrozenColumns"];
                if (fc == null)
                    return 0;
                return (int)fc;
            }
            set
            {
                // Same rule as FrozenRows: negative values become 0, and 0 removes the stored
                // entry.
                if (value < 0)
                    value = 0;
                if (value != 0)
                    this.ViewState["FrozenColumns"] = value;
                else
                    this.ViewState.Remove("FrozenColumns");
            }
        }

        /// <summary>
        /// Holds the current grid row. The setter ignores an assignment of a row that refers to the
        /// same record as the current one.
        /// </summary>
        internal GridRow CurrentRow
        {
            get
            {
                return _currentRow;
            }
            set
            {
                if (_currentRow != value)
                {                   
                    // When both the old and new rows exist, the new row is taken only if the old
                    // row has a record and that record differs. So a new row object for the same
                    // record leaves _currentRow unchanged, and an old row with a null Record is
                    // never replaced by another non-null row.
                    if (value != null && _currentRow != null)
                    {
                        if (_currentRow.Record != null && _currentRow.Record != value.Record)
                            _currentRow = value;
                    }
                    else
                        _currentRow = value;
                }
            }
        }
        #region TableModel members

        /// <summary>
        /// Specifies whether grid should send the enter key wuthout any action during editing
        /// </summary>
        [Category("Behavior")]
        [DefaultValue(false)]
        [Description("Specifies if the grid should let the Enter key pass through while in edit mode.")]
        public bool PreventEnterKeyInEditMode
        {
            get
            {
                // A missing key reads as false.
                object o = this.ViewState["PrevEnterKey"];
                if (o == null)
                    return false;
                return (bool)o;
            }
            set
            {
                // Only true is stored; false removes the key, so the default takes no ViewState
                // space.
                if (value)
                    this.ViewState["PrevEnterKey"] = value;
                else
                    this.ViewState.Remove("PrevEnterKey");
            }
        }
        #endregion

        #region TableControl members
        /// <summary>
        /// Specifies the html table layout mode to follow while rendering.
        /// </summary>
        [Category("Layout")]
        [Description("Specifies the html table layout mode to follow while rendering.")]
        [DefaultValue(TableLayoutMode.Auto)]
        public TableLayoutMode TableLayoutMode
        {
            get
            {
                // A missing entry reads back as TableLayoutMode.Auto.
                object tl = ViewState["TableLayoutMode"];
                if (tl == null)
                    return TableLayoutMode.Auto;
                return (TableLayoutMode)tl;
            }
            set
            {
                // The enum's zero member is stored as null, which removes the entry, and every
                // other mode is stored as is.
                if (value == 0)
                    this.ViewState["TableLayoutMode"] = null;
                else
                    this.ViewState["TableLayoutMode"] = value;
            }
        }
        #endregion

        #region WarningMessage and VersionInfo

        /// <summary>
        /// Gets or sets the warning message.
        /// </summary>
        /// <value>The warning message.</value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [EditorBrowsable]
        [Description("Specifies the warning message that will be shown in a message box when the page is downloaded.")]
        public string WarningMessage
        {
            get
            {
                // Plain field-backed property; it has no ViewState entry and no default fallback.
                return warningMessage;
            }
            set
            {
                warningMessage = value;
            }
        }

        /// <summary>
        /// Gets or sets the version info.
        /// </summary>
        /// <value>The version info.</value>
        [Category("Grouping Control")]
        [Description("Product Version Information at the time this control was dropped on a form.")]
        [Browsable(false)]
        [DefaultValue("")]
        public string VersionInfo
        {
            get
            {
                return versionInfo;
            }
            set
            {
                versionInfo = value;
            }
        }

        /// <summary>
        /// Gets the version product.
        /// </summary>
        /// <value>The product version.</value>
        internal string ProductVersion
        {
            get
            {
                // Read from the assembly's own version metadata at each call, formatted by
                // Version.ToString as major.minor.build.revision. Unlike VersionInfo, it cannot be
                // set.
                return typeof(GridGroupingControl).Assembly.GetName().Version.ToString();
            }
        }
        #endregion

        #region GroupDropAreaBackColor

        /// <summary>
        /// This property is obsolete; use property GroupDropAreaCSSClass instead.
        /// Gets or sets the group drop area's back color.
        /// </summary>
        [Category("Appearance")]
        [Description("Gets or sets the Group drop area's back color. This property is obsolete, use GroupDropAreaCssClass instead.")]
        [DefaultValue(typeof(Color),"ControlDark")]
        [Bindable(true)]
        [Browsable(false)]
        [Obsolete("This class is obsolete; use class GroupDropAreaCSSClass instead")]
	    public Color GroupDropAreaBackColor
	    {
		    get
		    {
                // Reads through GetGroupDropAreaBackColor, so an unset value comes back as
                // ControlDark.
                return GetGroupDropAreaBackColor();
		    }
		    set
		    {
                // Only the known color ControlDark is stored as null. A color with the same ARGB
                // value but built with FromArgb is not a known color, so it is stored explicitly.
                if (value.IsKnownColor && (value.ToKnownColor() == KnownColor.ControlDark))
                    this.ViewState["GroupDropAreaBackColor"] = null;
                else
                    this.ViewState["GroupDropAreaBackColor"] = value;
		    }
	    }

        /// <summary>
        /// Returns the stored color, or the known color ControlDark when no entry exists. The cast
        /// requires the entry to be a Color.
        /// </summary>
        private Color GetGroupDropAreaBackColor()
        {
            object o2gdc = this.ViewState["GroupDropAreaBackColor"];
            if (o2gdc == null)
                return Color.FromKnownColor(KnownColor.ControlDark);
            return (Color)o2gdc;
        }

        #endregion

        #region GridPagingControl

        /// <summary>
        /// Gets or sets the number of buttons displayed within the <see cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.ButtonBarItemType">ButtonBarItemType.PageIndexes</see> type bar item. Default is 10
        /// </summary>
        [Category("Layout")]
        [Bindable(true)]
        [DefaultValue(10)]
        [Description("Specifies the number of buttons displayed within the ButtonBarItemType.PageIndexes type bar item. Default is 10")]
        public int PageIndexButtonCount 
        {
            get
            {
                // A missing entry reads as 10 buttons.
                object o = ViewState["PgIndBtnCount"];
                if (o == null)
                    return 10;
                return (int)o;
            }
            set
            {
                // Counts below 1 become 1, so at least one page-index button is always requested.
                // For example, setting 0 stores 1.
                if (value < 1)
                    value = 1;
                // The default 10 is stored as null. For example, setting 10 clears the entry, and
                // the getter returns 10 again.
                if (value != 10)
                    ViewState["PgIndBtnCount"] = value;
                else
                    ViewState["PgIndBtnCount"] = null;
            }
        }
        #endregion
        
        /// <summary>
        /// Gets or sets the amount of space between the contents of the cell and the cell's border.
        /// </summary>
        /// <returns>The space between the contents of a cell and its border.</returns>
        [Category("Layout")]
        [DefaultValue(0)]
        [Bindable(true)]
        [Description("Gets or sets the amount of space between the contents of the cell and the cell's border.")]
        public virtual int CellPadding
        {
            get
            {
                // Reading before the control style exists returns 0 instead of forcing the style
                // to be created just to answer.
                if (!ControlStyleCreated)
                    return 0;
                return ((TableStyle)ControlStyle).CellPadding;
            }
            // Accessing ControlStyle creates the style if needed, and the cast requires it to be a
            // TableStyle, otherwise InvalidCastException is thrown.
            set
            {
                ((TableStyle)ControlStyle).CellPadding = value;
            }
        }
        #endregion
    }
}
