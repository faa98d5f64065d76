namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    #region Namespace

    using System;
    using System.ComponentModel;
    using System.ComponentModel.Design;
    using System.Web;
    using System.Web.SessionState;
    using System.Web.UI;
    using System.Web.UI.WebControls;
    using System.Drawing;
    using Syncfusion.Grouping;
    using Syncfusion.Web.UI;
    using Syncfusion.Web.UI.WebControls.Shared.Common;
    using System.Windows.Forms;
    using System.Resources;
    using System.Runtime.CompilerServices;
    using System.Security.Permissions;
    using System.Xml.Serialization;

    #endregion

    public partial class GridGroupingControl : CallbackDataBoundControl, IAutoFormat, IPagingContainer, IPageableItemContainer, IImagePropertiesOwner, IPropertiesCollectionOwner, IOptionsOwner, IPostBackEventHandler, ICustomTypeDescriptor, ITableEventsTarget, IScriptProviderService
    {
        // Onsearchtext event
        /// <summary>
        /// Triggers next when SearchDataSourceEvent is fired
        /// </summary>
        /// <param name="searchString">searchstring</param>
        /// <returns>Returns a boolean</returns>
        public bool RaiseOnSearchBoxBeforeUpdatingDataSource(string searchString)
        {
            // Every subscriber of SearchDataSourceEvent sees the same args object, so a later
            // handler can override the Cancel set by an earlier one.
            SearchEventArgs se = new SearchEventArgs(searchString);
            if (k != null)
            {
                k(this, se);
            }

            // Handlers may set Cancel on the shared args, and the caller gets that flag back to
            // decide whether to skip updating the data source for this search string.
            return se.Cancel;
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/GroupDropHover/*'/>
        [Category("Appearance"),
        Description("Specifies a value indicating whether the group drop area is displayed."),
        DefaultValue(true)]
        public bool ShowGroupDropArea
        {
            get
            {
                return Options.ShowGroupDropArea;
            }
            set
            {
                Options.ShowGroupDropArea = value;
            }
        }

        /// <summary>
        /// Event Handler for SearchDataSourceEvent
        /// </summary>
        [Category("Behavior"),
        Description("Occurs after the search button is clicked in the SearchTextBox.")]
        public event OnSearchTextEventHandler SearchDataSourceEvent
        {

            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                k += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                k -= value;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/ShowSearchBox/*'/>
        [Description("Filter the grid records based on the search text entered."),
        DefaultValue(false),
        Category("Behavior")]
        public bool ShowSearchBox
        {
            get
            {
                // Only the presence of the key counts. The setter never stores false, so a present
                // key always means true.
                if (ViewState["ShowSearchBox"] != null)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }

            set
            {
                // The value is stored only while the group drop area is shown. Setting it while
                // ShowGroupDropArea is false clears it, so ShowGroupDropArea must be set first.
                // Turning the drop area off later does not clear a stored value.
                if (value == true && ShowGroupDropArea == true)
                {
                    ViewState["ShowSearchBox"] = value;
                }
                else
                {
                    ViewState.Remove("ShowSearchBox");
                }
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/ShowIndicator/*'/>
        [Category("Appearance"),
        DefaultValue(true),
        Description("Specifies a value indicating whether the current record Indicator is displayed.")]
        public bool ShowIndicator
        {
            get
            {
                return Options.ShowIndicator;
            }
            set
            {
                Options.ShowIndicator = value;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/ShowFocusedBorder/*'/>
        [Category("Appearance"),
        Description("Specifies whether a border with a specified color and style is drawn around the focused row."),
        DefaultValue(false)]
        public bool ShowFocusedBorder
        {
            get
            {
                return Options.ShowFocusedBorder;
            }
            set
            {
                Options.ShowFocusedBorder = value;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/FlatStyle/*'/>
        [DefaultValue(false),
        Description(" Specifies whether the controls in the grid are drawn flat."),
        Category("Appearance")]
        public bool FlatStyle
        {
            get
            {
                return Options.FlatStyle;
            }
            set
            {
                Options.FlatStyle = value;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/HotTrack/*'/>
        [DefaultValue(false),
        Description("Specifies whether the HotTrack feature is enabled."),
        Category("Appearance")]
        public bool HotTrack
        {
            get
            {
                return Options.HotTrack;
            }
            set
            {
                Options.HotTrack = value;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/Images/*'/>
        [Description("Contains file names of the images used by the grid control."),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        PersistenceMode(PersistenceMode.InnerProperty),
        NotifyParentProperty(true),
        Category("Appearance"),
        ]
        public Images Images
        {
            get
            {
                // Created on first access so that a control which never uses images allocates
                // none.
                if (images == null)
                {
                    images = new Images(this);
                }
                return images;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/ButtonTooltips/*'/>
        [NotifyParentProperty(true),
        PersistenceMode(PersistenceMode.InnerProperty),
        Description("Contains tooltip texts for the bar buttons used by the grid control."),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        Category("Strings"),
        ]
        public ButtonTooltips ButtonTooltips
        {
            get
            {
                if (buttonTooltips == null)
                {
                    // Created on first access, as with Images.
                    buttonTooltips = new ButtonTooltips(this);
                }
                return buttonTooltips;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/ConfirmDelete/*'/>
        [DefaultValue(true),
        Category("Behavior"),
        Description("Specifies a value indicating whether to display a confirmation dialog when the end user tries to delete a row from the grid.")]
        public bool ConfirmDelete
        {
            get
            {
                return Options.ConfirmDelete;
            }
            set
            {
                Options.ConfirmDelete = value;
            }
        }

        /// <summary>
        /// ExcelEditMode Properties
        /// </summary>
        [Category("Behavior"),
        Description("Enables ExcelEditMode for Grid Cell."),
        DefaultValue(false)]
        public bool ExcelEditMode
        {
            get
            {
                object b = this.ViewState["ExcelEditMode"];
                return b != null ? (bool)b : false;
            }
            set
            {
                // False is stored as null to keep the default out of view state. The getter maps a
                // missing entry back to false.
                if (value)
                    this.ViewState["ExcelEditMode"] = value;
                else
                    this.ViewState["ExcelEditMode"] = null;
            }
        }

        /// <summary>
        /// AllowMultiSorting Properties
        /// </summary>
        [Category("Behavior"),
        Description("Specifies a value indicating whether the end user can perform sorting by multiple columns on the grid control."),
        DefaultValue(true)]
        public bool AllowMultiSorting
        {
            get
            {
                return Options.AllowMultiSorting;
            }
            set
            {
                Options.AllowMultiSorting = value;
            }
        }

        /// <summary>
        /// AllowDragSelectForCopy Properties
        /// </summary>
        [Category("Behavior"),
        Description("Specifies a value indicating whether the end user can perform selection with following copy of selected cells to clipboard."),
        DefaultValue(false)]
        public bool AllowDragSelectForCopy
        {
            get
            {
                object b = this.ViewState["AllowDragSelectForCopy"];
                return b != null ? (bool)b : false;
            }
            set
            {
                // False is cleared rather than stored, as with ExcelEditMode.
                if (value)
                    this.ViewState["AllowDragSelectForCopy"] = value;
                else
                    this.ViewState["AllowDragSelectForCopy"] = null;
            }
        }

        /// <summary>
        /// DragSelectionBackColor Properties
        /// </summary>
        [Category("Appearance"),
        Description("Specifies back color of selection rectangle.")]
        public System.Drawing.Color DragSelectionBackColor
        {
            get
            {
                return this.m_cDragSelectionBackColor;
            }
            set
            {
                this.m_cDragSelectionBackColor = value;
            }
        }

        /// <summary>
        /// AllowDragOnSelect Properties
        /// </summary>
        [Category("Behavior"),
        Description("Specifies a value indicating whether the user can drag and drop the rows into other html elements."),
        DefaultValue(false)]
        public bool AllowDragOnSelect
        {
            get
            {
                object b = this.ViewState["AllowDragOnSelect"];
                return b != null ? (bool)b : false;
            }
            set
            {
                // False is cleared rather than stored, as with ExcelEditMode.
                if (value)
                    this.ViewState["AllowDragOnSelect"] = value;
                else
                    this.ViewState["AllowDragOnSelect"] = null;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/PostBackOnRowDblClick/*'/>
        [Category("Behavior"),
        Description("Specifies a value indicating whether a postback is generated when the end user double clicks on a row."),
        DefaultValue(true)]
        public bool PostBackOnRowDblClick
        {
            get
            {
                return Options.PostBackOnRowDblClick;
            }
            set
            {
                Options.PostBackOnRowDblClick = value;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/PostBackOnFocusedChanged/*'/>
        [Category("Behavior"),
        Description("Specifies a value indicating whether a postback is generated each time focus shifts to another row within the current page."),
        DefaultValue(false)]
        public bool PostBackOnFocusedChanged
        {
            get
            {
                return Options.PostBackOnFocusedChanged;
            }
            set
            {
                Options.PostBackOnFocusedChanged = value;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/ButtonBars/*'/>
        [Description("Returns a collection of Button Bars in the GridGroupingControl control."),
        PersistenceMode(PersistenceMode.InnerProperty),
        Editor(typeof(Syncfusion.Web.UI.WebControls.Grid.Grouping.Design.BarCollectionEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public ButtonBarCollection ButtonBars
        {
            get
            {
                if (buttonBars == null)
                {
                    buttonBars = new ButtonBarCollection(this);
                    // A collection created after view-state tracking has started must start
                    // tracking too, or changes made to it this request are not saved.
                    if (IsTrackingViewState)
                        ((IStateManager)buttonBars).TrackViewState();
                }
                return buttonBars;
            }
        }

        /// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/ReadOnly/*'/>
        [Description("Gets or sets a value indicating whether the grid is in read-only mode."),
        Category("Behavior"),
        DefaultValue(false)]
        public bool ReadOnly
        {
            get
            {
                object b = this.ViewState["ReadOnly"];
                return b != null ? (bool)b : false;
            }
            set
            {
                // False is cleared rather than stored, as with ExcelEditMode.
                if (value)
                    this.ViewState["ReadOnly"] = value;
                else
                    this.ViewState["ReadOnly"] = null;
            }
        }

        /// <summary>
        /// EnsureCurrentRowVisibility Properties
        /// </summary>
        [Description("Gets or sets a value indicating whether the grid must scroll to current row after callback/postback."),
        Category("Behavior"),
        DefaultValue(false)]
        public bool EnsureCurrentRowVisibility
        {
            get
            {
                object b = this.ViewState["EnsureCurrentRowVisibility"];
                return b != null ? (bool)b : false;
            }
            set
            {
                // False is cleared rather than stored, as with ExcelEditMode.
                if (value)
                    this.ViewState["EnsureCurrentRowVisibility"] = value;
                else
                    this.ViewState["EnsureCurrentRowVisibility"] = null;
            }
        }

        /// <summary>
        /// Property collection edits are reported to the designer so the page markup is updated.
        /// </summary>
        void IPropertiesCollectionOwner.OnPropertiesCollectionChanged()
        {
            this.NotifyDesignerOfChanges();
        }

        void IOptionsOwner.OnOptionsChanged()
        {
            // Option edits are reported to the designer the same way.
            this.NotifyDesignerOfChanges();
        }

        void IOptionsOwner.ResetRowListCreated()
        {
        }


        /// <summary>
        /// Specifies the template used for rendering buttons displayed within Button Bars of the GridGroupingControl control.
        /// </summary>
        [Description("Specifies the template used for rendering buttons displayed within Button Bars of the GridGroupingControl control."),
        DefaultValue(null),
        TemplateContainer(typeof(GridButtonBarItemCellTemplated)),
        PersistenceMode(PersistenceMode.InnerProperty),
        Browsable(false)]
        public virtual ITemplate ButtonTemplate
        {
            get
            {
                return barBtnTemplate;
            }
            set
            {
                barBtnTemplate = value;
            }
        }

        /// <summary>
        /// Gets / sets the template used to display the group drop area of the GroupingGridWebControl control 
        /// when no grouping is applied.
        /// </summary>
        [Description("Gets / sets the template used to display the group drop area of the GroupingGridWebControl control when no grouping is applied."),
        XmlIgnore,
        DefaultValue(null),
        PersistenceMode(PersistenceMode.InnerProperty),
        Browsable(false)]
        public virtual ITemplate GroupDropAreaTemplate
        {
            get
            {
                return groupDropAreaTemplate;
            }
            set
            {
                groupDropAreaTemplate = value;
            }
        }


        /// <summary>
        /// Specifies the tooltip text displayed within the group drop area when no grouping is applied.
        /// </summary>
        [Description("Specifies the tooltip text displayed within the group drop area when no grouping is applied."),
        Category("Strings"),
        DefaultValue("Drag a column header here to group by that column")]
        public string GroupDropAreaTextTooltip
        {
            get
            {
                object obj = this.ViewState["GroupDropAreaTextTooltip"];
                if (obj == null)
                    return "Drag a column header here to group by that column";
                return (string)obj;
            }
            set
            {
                // The default text is stored as null, so the default stays out of view state and
                // the getter supplies it again.
                this.ViewState["GroupDropAreaTextTooltip"] = (value != "Drag a column header here to group by that column" ? value : (string)null);
            }
        }

        /// <summary>
        /// Specifies the text displayed within the group drop area when no grouping is applied.
        /// </summary>
        [Description("Specifies the text displayed within the group drop area when no grouping is applied."),
        Category("Strings"),
        DefaultValue("Drag columns here")]
        public string GroupDropAreaText
        {
            get
            {
                object obj = ViewState["GroupDropAreaText"];
                if (obj == null)
                    return "Drag columns here";
                return (string)obj;
            }
            set
            {
                // Same rule as the tooltip: the default text is not stored.
                ViewState["GroupDropAreaText"] = (value != "Drag columns here" ? value : null);
            }
        }


        #region GroupDropAreaCssClasses
        /// <summary>
        /// Gets/ Sets the CSS class of the Grid Grouping  GroupDrop Area.CSS file of the GroupDrop Area.
        /// </summary>
        [Description("CSS class of grid grouping control's GroupDropArea."),
        Category("Appearance"),
        DefaultValue(""),
        Browsable(true),
        Bindable(true)]
        public string GroupDropAreaCssClass
        {
            get
            {
                // While an auto format is in use, its class wins and the setter is ignored. A
                // value set then is lost, not kept for later.
                if (this.UseAutoFormat)
                {
                    GridAutoFormatSettingBase currentAutoFormatSettings;
                    currentAutoFormatSettings = this.OwnAutoFormatImpl.GetCurrentAutoFormat();
                    return currentAutoFormatSettings.GroupDropAreaCssClass;
                }
                else
                {
                    object obj = this.ViewState["GroupDropAreaCssClass"];
                    if (obj == null)
                        return "";
                    return (string)obj;
                }
            }
            set
            {
                if (!this.UseAutoFormat)
                {
                    // An empty class is stored as null, so the default takes no view-state space.
                    this.ViewState["GroupDropAreaCssClass"] = (value != "" ? value : (string)null);

                }
            }
        }


        #endregion

        /// <summary>
        /// VisibleRowsCount Properties
        /// </summary>
        [Browsable(false),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        internal int VisibleRowsCount
        {

            get
            {
                int REF = ((RuntimeElementsInTableCollection)this.Table.TopLevelGroup.DisplayElements).Count;

                // Expects at least one display element, because index 0 is read without a count
                // check. A leading hidden section is not a visible row: 10 elements with a hidden
                // first one give 9.
                if (((RuntimeElementsInTableCollection)this.Table.TopLevelGroup.DisplayElements)[0] is GridHiddenSection)
                    return REF - 1;
                else
                    return REF;
            }
        }

        internal int Pages
        {
            get
            {
                // TotalRowCount of -1 means the data source gave no total. Otherwise pages round
                // up, so 25 rows with PageSize 12 give 3 pages.
                DataSourceSelectArguments sa = this.SelectArguments;
                if (sa.TotalRowCount != -1)
                    return (int)Math.Ceiling(((double)sa.TotalRowCount / (double)this.PageSize));

                // Without a known total, the pager's last page is used when it tracks total pages.
                // Only after that does the count fall back to the rows currently displayed.
                if (pic != null && this.pic.gpi.NeedTotalPagesInfo)
                    return this.pic.LastPage;

                return (int)Math.Ceiling((double)this.VisibleRowsCount / (double)this.PageSize);
            }
        }

        internal bool CurrentPageIsLast()
        {
            // Counts any page at or past the page total as last, so with 0 pages page 1 is also
            // last.
            return this.Pages <= CurrentPage;
        }

        [Description("Returns true if the current row is being edited."),
        Browsable(false),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsEditing
        {
            get
            {
                // Reflects the current table's record manager, so it reads the state of
                // CurrentTable only.
                return this.CurrentTable.CurrentRecordManager.IsEditing;
            }
        }


        /// <summary>
        /// Specifies the current page to be shown. Specify 0 to turn off paging.
        /// </summary>
        [Description("Specifies the current page to be shown. Specify 0 to turn off paging."),
        DefaultValue(1),
        Category("Layout")]
        public int CurrentPage
        {
            get
            {
                if (this.ViewState["CurrentPage"] != null)
                    return (int)this.ViewState["CurrentPage"];
                return 1;
            }
            set
            {
                // Any explicit page change cancels restoring the old scroll position, even when
                // the value set is the same page.
                this.m_bShouldRestoreScrollPosition = false;
                // Page 1 is the default and is removed from view state rather than stored. The
                // description says 0 turns paging off.
                if (value == 1)
                    this.ViewState.Remove("CurrentPage");
                else
                    this.ViewState["CurrentPage"] = value;
                
            }
        }

        /// <summary>
        /// Specifies the number of rows to display within a single page of the grid control.
        /// </summary>
        [Description("Specifies the number of rows to display within a single page of the grid control."),
        Bindable(true),	
        Category("Layout"),
        DefaultValue(12)]
        public int PageSize
        {
            get
            {
                object b = this.ViewState["PageSize"];
                // With nothing stored, 12 rows per page are used, matching DefaultValue.
                return b != null ? (int)b : 12;
            }
            set
            {
                // Writes go through SetPageSize rather than straight to view state.
                this.SetPageSize(value);
            }
        }

        [Browsable(false),	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        /// <summary>
        /// FormEditCell Properties
        /// </summary>
        public GridFormEditCell FormEditCell
        {
            get
            {
                return this.curFormEditCell;
            }
        }
		
        [Browsable(false),	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        /// <summary>
        /// SourceListSet Properties.
        /// </summary>
        public SourceListDataSource SourceListSet
        {
            get
            {
                // Created on first access and kept for the life of this control instance.
                if (this.m_slds == null)
                    this.m_slds = new SourceListDataSource(this);

                return this.m_slds;
            }
        }

        internal ButtonBar NavigatorBar
        {
            get
            {
                return this.navigatorBar;
            }
            set
            {
                this.navigatorBar = value;
            }
        }

        internal ButtonBar PagerBar
        {
            get
            {
                return this.pagerBar;
            }
            set
            {
                this.pagerBar = value;
            }
        }

        #region Methods
        /// <summary>
        /// Returns the actual client object id of the GridGroupingControl
        /// </summary>
        /// <returns></returns>
        internal string GetActualClientObjectIdInternal()
        {
            return this.GetActualClientObjectId();
        }

        /// <summary>
        /// Gets the visibility of the button of the given type
        /// </summary>
        /// <param name="bar">buttonbar ref</param>
        /// <param name="buttonType">buttonbaritemtype</param>
        /// <returns></returns>
        internal bool GetButtonVisibility(ButtonBar bar, ButtonBarItemType buttonType)
        {
            // Returns the visibility of the first item of that type only. A bar without such an
            // item reports false.
            foreach (ButtonBarItem barItem in bar.BarItems)
                if (barItem.ButtonBarItemType == buttonType)
                    return barItem.Visible;
            return false;
        }

        /// <summary>
        /// Sets the visibility of the buttons of the given type
        /// </summary>
        /// <param name="bar">buttonbar ref</param>
        /// <param name="buttonType">buttonbaritemtype</param>
        /// <param name="value"></param>
        internal void SetButtonVisibility(ButtonBar bar, ButtonBarItemType buttonType, bool value)
        {
            // Unlike the getter, this sets every item of the type, not just the first.
            foreach (ButtonBarItem barItem in bar.BarItems)
                if (barItem.ButtonBarItemType == buttonType)
                    barItem.Visible = value;
        }

        /// <summary>
        /// Parse Bar button id's to get the bar items
        /// </summary>
        /// <param name="barButtonID">barButtonID</param>
        /// <returns>ButtonBarItem</returns>
        private ButtonBarItem ParseBarButtonID(string barButtonID)
        {
            // Ids have the form "bar~item", so "1~3" selects BarItems[3] of ButtonBars[1]. Any
            // other number of parts gives null. Non-numeric parts make Convert.ToInt32 throw, and
            // out-of-range indexes throw from the collections.
            char[] sep = new char[] { '~' };
            string[] s = barButtonID.Split(sep);
            if (s != null && s.Length == 2)
            {
                int barIdx = Convert.ToInt32(s[0]);
                int barItemIdx = Convert.ToInt32(s[1]);
                // The "as" cast gives null when the item at that index is not a ButtonBarItem.
                return ((ButtonBar)this.ButtonBars[barIdx]).BarItems[barItemIdx] as ButtonBarItem;
            }
            return null;
        }

        /// <summary>
        /// Adds a row holding the given button bar to the table
        /// </summary>
        /// <param name="table">table</param>
        /// <param name="bar">bar</param>
        private void AddButtonBarRow(System.Web.UI.WebControls.Table table, ButtonBar bar)
        {
            // The indent always sits between the bar and the grid. Bars below the grid get it
            // before their row, bars above the grid get it after.
            if (bar.RelativePosition == RelativePosition.BelowGrid &&
                !bar.VerticalIndent.IsEmpty)
            {
                RenderUtils.CreateIndentBetweenRows(table, bar.VerticalIndent);
            }

            TableRow row = new TableRow();
            table.Rows.Add(row);

            System.Web.UI.WebControls.Table t = RenderUtils.CreateTableInsideRow(row);

            ButtonBarRow tableRow = new ButtonBarRow(bar, this);
            t.Rows.Add(tableRow);

            BarEventArgs ev = new BarEventArgs(tableRow);
            // BarCreated fires before DataBind and BarDataBound after it, so handlers can change
            // the row before and after binding.
            this.OnBarCreated(ev);
            tableRow.DataBind();
            this.OnBarDataBound(ev);

            if (bar.RelativePosition == RelativePosition.AboveGrid &&
                !bar.VerticalIndent.IsEmpty)
            {
                RenderUtils.CreateIndentBetweenRows(table, bar.VerticalIndent);
            }
        }

        /// <summary>
        /// Property Changed
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="property">property</param>
        /// <param name="oldValue">oldValue</param>
        /// <param name="newValue">newValue</param>
        private void PropertyChanged(
            object sender,
            MemberDescriptor property,
            object oldValue,
            object newValue)
        {
            // Change notifications go to the designer only at design time, when Site and its
            // services are available.
            if (this.DesignTime)
                ((IComponentChangeService)this.Site.GetService(typeof(IComponentChangeService))).OnComponentChanged(sender, property, oldValue, newValue);
        }

        /// <summary>
        /// Design time support
        /// </summary>
        internal bool DesignTime
        {
            get
            {
                // A control without a site is treated as running, not in a designer.
                return this.Site != null && this.Site.DesignMode;
            }
        }

        internal string RenderID
        {
            get
            {
                return base.ClientID;
            }
        }
        #endregion


        #region image width

        /// <summary>
        /// sort image width
        /// </summary>
        internal int SortImgWidth
        {
            get
            {
                return this.sortImgWidth;
            }
        }

        /// <summary>
        /// group image width
        /// </summary>
        internal int GroupImgWidth
        {
            get
            {
                return this.groupImgWidth;
            }
        }


        #endregion

		#region Events For Processing

		/// <summary>
		/// Occurs when the GridGroupingControl control creates a new GridEngine instance when initializing its views.
		/// </summary>

		/// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/CreateEngine/*'/>
		[Category("Engine"),
		Browsable(false),
		EditorBrowsable(EditorBrowsableState.Always),
		Description("Lets you specify a custom GridEngine instance with the grid control.")]
		public event CreateEngineEventHandler CreateEngine
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				l += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				l -= value;
			}
		}

		/// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/OnCreateEngine/*'/>
		protected virtual void OnCreateEngine(CreateEngineEventArgs e)
		{
			if (l != null)
				l(this, e);

			// If no handler supplies an engine, the default factory engine is used, so GridEngine
			// is never left null after this call.
			if (e.GridEngine == null)
				e.GridEngine = GridEngineFactory.CreateEngine();
		}



		/// <summary>
		/// Occurs when the GridGroupingControl control requests data for a cell (only for cells which do not have CellType).
		/// </summary>

		/// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/QueryValue/*'/>
		[Category("Data"),
		Description("Lets you provide data for cells before render.")]
		public event FieldValueEventHandler QueryValue
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				m += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				m -= value;
			}
		}

		/// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/OnQueryValue/*'/>
		protected virtual void OnQueryValue(FieldValueEventArgs e)
		{
			if (m != null) {
				m(this, e);
			}
		}
			
		/// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/RaiseQueryValue/*'/>
		public void RaiseQueryValue(FieldValueEventArgs e)
		{
			OnQueryValue(e);
		}

		/// <summary>
		/// Occurs when the GridGroupingControl control requests to save the value of a cell (only for cells which do not have CellType).
		/// </summary>
		[Browsable(false)]
		public event FieldValueEventHandler SaveValue
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				n += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				n -= value;
			}
		}

		/// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/OnSaveValue/*'/>
		protected virtual void OnSaveValue(FieldValueEventArgs e)
		{
			if (n != null) {
				n(this, e);
			}
		}

		/// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/RaiseSaveValue/*'/>
		public void RaiseSaveValue(FieldValueEventArgs e)
		{
			OnSaveValue(e);
		}

		/// <summary>
		/// Gets or sets the object which is notified when the table executes some operation.
		/// </summary>
		/// <value>Writable property storing the current value.</value>
		[Browsable(false),
		EditorBrowsable(EditorBrowsableState.Never),
		XmlIgnore,
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ITableEventsTarget ForwardTableEvents
		{
			get
			{
				return tableEventsTarget;
			}
			set
			{
				tableEventsTarget = value;
			}	
		}

		#region Public events of Syncfusion.Windows.Forms.Grid.Grouping.GridTable that are mapped into GridGroupingControl.

		#region First event and its OnXXX overridable method

		/// <summary>
		/// Occurs when a new group is added in a table after the table was categorized and when a record is changed.
		/// </summary>
		[Category("Table"),
		Description("Occurs when a new group is added in a table after the table was categorized and when a record is changed.")]
		public event GroupEventHandler GroupAdded
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				q += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				q -= value;
			}
		}

		/// <summary>
		/// Called from <see cref="Syncfusion.Grouping.ITableEventsTarget.OnGroupAdded"/> to cause 
		/// <see cref="GroupAdded"/> event to be raised. Override this method to track new groups of records added to the grid.
		/// </summary>
		/// <param name="e">Specifies the added GroupEngine instance.</param>
		protected virtual void OnGroupAdded(GroupEventArgs e)
		{
			if (this.q != null)
			{
				this.q(this, e);
			}
		}

		void ITableEventsTarget.OnGroupAdded(GroupEventArgs e)
		{
			//This method it is called though the interface ITableEventsTarget.

			//Invoke the method raising the associated event.
			if (this.tableEventsTarget != null)
			{
				tableEventsTarget.OnGroupAdded(e);
			}

			//Invokes the OnXXX method that raises the event
			OnGroupAdded(e);
		}

		#endregion

		#region Second event and its OnXXX overridable method

		/// <summary>
		/// Occurs when a group is removed from a table after the table was categorized and when a record is changed.
		/// </summary>
		[Category("Table"),
		Description("Occurs when a group is removed from a table after the table was categorized and when a record is changed.")]
		public event GroupEventHandler GroupRemoving
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				t += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				t -= value;
			}
		}

		/// <summary>
		/// Called from <see cref="Syncfusion.Grouping.ITableEventsTarget.OnGroupRemoving"/> to cause 
		/// <see cref="GroupRemoving"/> event to be raised. Override this method to track records removed from the grid.
		/// </summary>
		/// <param name="e">Specifies the removing GroupEngine instance.</param>
		protected virtual void OnGroupRemoving(GroupEventArgs e)
		{
			if (this.t != null)
			{
				this.t(this, e);
			}
		}

		void ITableEventsTarget.OnGroupRemoving(GroupEventArgs e)
		{
			//This method it is called though the interface ITableEventsTarget.

			//Invoke the method raising the associated event.
			if (this.tableEventsTarget != null)
			{
				tableEventsTarget.OnGroupRemoving(e);
			}

			//Invokes the OnXXX method that raises the event
			OnGroupRemoving(e);
		}

		#endregion

		#region 8th event and its OnXXX overridable method

		/// <summary>
		/// Occurs when the CurrentRecordManager.Reset method of the <see cref="Syncfusion.Grouping.CurrentRecordManager"/> is called.
		/// </summary>
		[Category("Table"),
		Description("Occurs when the CurrentRecordManager.Reset method of the CurrentRecordManager is called.")]
		public event TableEventHandler CurrentRecordManagerReset
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				u += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				u -= value;
			}
		}

		/// <summary>
		/// Called from <see cref="Syncfusion.Grouping.ITableEventsTarget.OnCurrentRecordManagerReset"/> to cause 
		/// <see cref="CurrentRecordManagerReset"/> event to be raised. Override this method to track the grid has been re-initialized.
		/// </summary>
		/// <param name="e">The GridTable that the event is associated with.</param>
		protected virtual void OnCurrentRecordManagerReset(TableEventArgs e)
		{
			if (this.u != null)
			{
				this.u(this, e);
			}
		}

		void ITableEventsTarget.OnCurrentRecordManagerReset(TableEventArgs e)
		{
			//This method it is called though the interface ITableEventsTarget.

			//Invoke the method raising the associated event.
			if (this.tableEventsTarget != null)
			{
				tableEventsTarget.OnCurrentRecordManagerReset(e);
			}

			//Invokes the OnXXX method that raises the event
			OnCurrentRecordManagerReset(e);
		}

		#endregion

		/// <summary>
		/// Occurs before a group is collapsed.
		/// </summary>
		[Category("Table"),
		Description("Occurs before a group is collapsed.")]
		public event GroupEventHandler GroupCollapsing
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				v += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				v -= value;
			}
		}

		/// <summary>
		/// Called from <see cref="Syncfusion.Grouping.ITableEventsTarget.OnGroupCollapsing"/> to cause 
		/// <see cref="GroupCollapsing"/> event to be raised.
		/// </summary>
		/// <param name="e">Specifies the GroupEngine instance being collapsed.</param>
		protected virtual void OnGroupCollapsing(GroupEventArgs e)
		{
			if (this.v != null)
			{
				this.v(this, e);
			}
		}

		void ITableEventsTarget.OnGroupCollapsing(GroupEventArgs e)
		{
			//This method it is called though the interface ITableEventsTarget.

			//Invoke the method raising the associated event.
			if (this.tableEventsTarget != null)
			{
				tableEventsTarget.OnGroupCollapsing(e);
			}

			//Invokes the OnXXX method that raises the event
			OnGroupCollapsing(e);
		}

		/// <summary>
		/// Occurs when DisplayElementCollection rows were moved, added or removed.
		/// </summary>
		[Browsable(false)]
		public event DisplayElementChangedEventHandler DisplayElementChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				z += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				z -= value;
			}
		}

		/// <include file='Docs/GridGroupingControl.xml' path='docs/GridGroupingControl/OnDisplayElementChanged/*'/>
		protected virtual void OnDisplayElementChanged(DisplayElementChangedEventArgs e)
		{
			if (this.z != null)
			{
				this.z(this, e);
			}
		}

		void ITableEventsTarget.OnDisplayElementChanged(DisplayElementChangedEventArgs e)
		{
			//This method it is called though the interface ITableEventsTarget.

			//Invoke the method raising the associated event.
			if (this.tableEventsTarget != null)
			{
				tableEventsTarget.OnDisplayElementChanged(e);
			}

			//Invokes the OnXXX method that raises the event
			OnDisplayElementChanged(e);
		}

		/// <summary>
		/// Occurs after the Table processes the IBindingList.ListChanged event.
		/// </summary>
		[Category("Table"),
		Description("Occurs after the Table processes the IBindingList.ListChanged event.")]
		public event TableListChangedEventHandler SourceListListChangedCompleted
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				aa += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				aa -= value;
			}
		}

		/// <summary>
		/// Called from <see cref="Syncfusion.Grouping.ITableEventsTarget.OnSourceListListChangedCompleted"/> to cause 
		/// <see cref="SourceListListChangedCompleted"/> event to be raised.
		/// </summary>
		/// <param name="e">A writable reference to <b>TableListChangedEventArgs</b>.</param>
		protected virtual void OnSourceListListChangedCompleted(TableListChangedEventArgs e)
		{
			if (this.aa != null)
			{
				this.aa(this, e);
			}
		}

		void ITableEventsTarget.OnSourceListListChangedCompleted(TableListChangedEventArgs e)
		{
			//This method it is called though the interface ITableEventsTarget.

			//Invoke the method raising the associated event.
			if (this.tableEventsTarget != null)
			{
				tableEventsTarget.OnSourceListListChangedCompleted(e);
			}

			//Invokes the OnXXX method that raises the event
			OnSourceListListChangedCompleted(e);
		}

		/// <summary>
		/// Occurs when new records were selected by the user.
		/// </summary>
		[Category("User Action"),
		Description("Occurs when new records were selected by the user.")]
		public event SelectedRecordsChangedEventHandler SelectedRecordsChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				ab += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				ab -= value;
			}
		}

		/// <summary>
		/// Called from <see cref="Syncfusion.Grouping.ITableEventsTarget.OnSelectedRecordsChanged"/> to cause 
		/// <see cref="SelectedRecordsChanged"/> event to be raised.
		/// </summary>
		/// <param name="e">A writable reference to <b>SelectedRecordsChanged</b>.</param>
		protected virtual void OnSelectedRecordsChanged(SelectedRecordsChangedEventArgs e)
		{
			if (this.ab != null)
			{
				ab(this, e);
			}
		}

		void ITableEventsTarget.OnSelectedRecordsChanged(SelectedRecordsChangedEventArgs e)
		{
			//This method it is called though the interface ITableEventsTarget.

			//Invoke the method raising the associated event.
			if (this.tableEventsTarget != null)
			{
				tableEventsTarget.OnSelectedRecordsChanged(e);
			}

			//Invokes the OnXXX method that raises the event
			OnSelectedRecordsChanged(e);
		}

		#endregion
		
		#endregion // Events For Processing
      }
}
