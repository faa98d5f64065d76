/*
 * A server control that renders a div of pager items for a separate control implementing
 * IPagingContainer. It tracks the current start row, page size and total row count. During OnInit,
 * LoadControlState or OnLoad it locates that container, either by PagingControlID across the page
 * or by walking up its naming containers, then subscribes to TotalRowCountAvailable and pushes its
 * paging parameters. When the container reports a total, the pager either corrects an out-of-range
 * start row and asks the container to rebind, or rebuilds one GridPagerItemContainer per
 * configured item. Commands raised inside an item are wrapped by its container, bubbled to the
 * pager and handed to that item's HandleEvent. Start row, page size and total are kept in control
 * state, while pager items and display settings are kept in view state.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
using System.Security.Permissions;
using System.ComponentModel.Design;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// The toolbox markup drops in a pager with first/previous, numeric, next/last and edit/update
    /// items. ParseChildren(true) with PersistChildren(false) makes inner markup such as PagerItems
    /// map to properties rather than to child controls.
    /// </summary>
    [
    PersistChildren(false),
    ParseChildren(true),
    ToolboxData("<{0}:GridPager runat=server Width=\"300\">\n" +
    "<PagerItems><{0}:NextPreviousGridPagerItem FirstPageText=\"«\" PreviousPageText=\"‹\" />\n" +
    "<{0}:NumericGridPagerItem  ButtonCount=\"7\" />\n" +
    "<{0}:NextPreviousGridPagerItem LastPageText=\"»\" NextPageText=\"›\" />\n" +
    "<{0}:EditUpdateGridPagerItem EnableEdit=\"true\" EnableDelete=\"true\" EditLinkText=\"Edit\" CancelLinkText=\"Cancel\" UpdateLinkText=\"Update\" DeleteLinkText=\"Del\"/>\n" +
    "</PagerItems>\n" +
    "</{0}:GridPager>"),
    Designer(typeof(GridPagerDesigner), typeof(IDesigner)),
    ToolboxBitmap(typeof(GridPager), "ToolboxIcons.GridPager.bmp"),
    SupportsEventValidation, 
    AspNetHostingPermission(SecurityAction.LinkDemand, Level = AspNetHostingPermissionLevel.Minimal),
    AspNetHostingPermission(SecurityAction.InheritanceDemand, Level = AspNetHostingPermissionLevel.Minimal),
    Themeable(true)
    ]
    public class GridPager : Control, IAttributeAccessor, INamingContainer
    {
        /// <summary>
        /// Created on first use of Attributes. GetAttribute and AddAttributesToRender read this
        /// field directly without creating it.
        /// </summary>
        private System.Web.UI.AttributeCollection _attributes;
        
        /// <summary>
        /// True only while CreateGridPagerItems runs. OnTotalRowCountAvailable checks it, so a
        /// total reported during a rebuild does not start another rebuild.
        /// </summary>
        private bool _creatingGridPagerItems;
        private GridPagerItemCollection _pagerItems;
        /// <summary>
        /// Set at the end of OnInit. Before then, PageSize and item changes only store values and
        /// do not contact the paging container.
        /// </summary>
        private bool _initialized;
        /// <summary>
        /// Page size in rows. The value 12 is the default here, in LoadControlState and in the
        /// default check of SaveControlState.
        /// </summary>
        private int _maximumRows;
        /// <summary>
        /// Records that the container has received its first paging parameters, so OnLoad does not
        /// subscribe and send them a second time.
        /// </summary>
        private bool _setPageProperties;
        private int _startRowIndex;
        /// <summary>
        /// Row count reported by the container. LoadControlState sets it to -1 before reading saved
        /// state.
        /// </summary>
        private int _totalRowCount;
        
        public GridPager()
            : base()
        {
           
            this._maximumRows = 12;
        }

        public System.Web.UI.AttributeCollection Attributes
        {
            get
            {
                if (this._attributes == null)
                {
                    // Backed by its own StateBag with case-insensitive keys, separate from the
                    // control's ViewState. SaveViewState below does not include it.
                    this._attributes = new System.Web.UI.AttributeCollection(new StateBag(true));
                }
                return this._attributes;
            }
        }
        public override ControlCollection Controls
        {
            get
            {
                // Item containers are built on demand, so any access first ensures they exist,
                // including the Clear call in CreateGridPagerItems.
                this.EnsureChildControls();
                return base.Controls;
            }
        }
         
        [PersistenceMode(PersistenceMode.InnerProperty), Category("Default")]
        public virtual GridPagerItemCollection PagerItems
        {
            get
            {
                if (_pagerItems == null)
                {
                    _pagerItems = new GridPagerItemCollection(this);
                    // If view state tracking has already begun, the new collection starts tracking
                    // too, so later changes to it are saved.
                    if (IsTrackingViewState)
                    {
                        ((IStateManager)(_pagerItems)).TrackViewState();
                    }
                    // Any change to an item re-sends the paging parameters with databinding once
                    // the pager is initialized (see OnItemsChanged).
                    _pagerItems.FieldsChanged += new EventHandler(OnItemsChanged);
                }
                return _pagerItems;
            }
        }


        protected virtual void AddAttributesToRender(HtmlTextWriter writer)
        {
            // The id attribute is written only when an ID was assigned. It uses ClientID, so it
            // matches the id qualified by the naming containers.
            if (this.ID != null)
            {
                writer.AddAttribute(HtmlTextWriterAttribute.Id, this.ClientID);
            }         

            // The class comes from GetResolvedSkin, for example GridPager_Default.
            writer.AddAttribute(HtmlTextWriterAttribute.Class, GetResolvedSkin());
            // Only the numeric Value is written, always followed by px. A Width of 300 gives
            // width:300px.
            if (Width != Unit.Empty)
                writer.AddStyleAttribute(HtmlTextWriterStyle.Width, Width.Value.ToString()+"px");
            if (Height != Unit.Empty)
                writer.AddStyleAttribute(HtmlTextWriterStyle.Height, Height.Value.ToString() + "px");
            // Every entry in Attributes is copied onto the tag after the built-in attributes.
            if (this._attributes != null)
            {
                System.Web.UI.AttributeCollection attributes = this.Attributes;
                IEnumerator enumerator = attributes.Keys.GetEnumerator();
                while (enumerator.MoveNext())
                {
                    string text = (string)enumerator.Current;
                    writer.AddAttribute(text, attributes[text]);
                }
            }
        }

        private bool HasAttributes
        {
            get
            {
                return ((this._attributes != null) && (this._attributes.Count > 0));
            }
        }

        /// <summary>
        /// Occurs when an Grid.GridPager item is clicked.
        /// </summary>
        public event GridPagerItemEventHandler GridPagerItemClick;

        /// <summary>
        /// Called when Grid.GridPager item is clicked.
        /// </summary>
        /// <param name="e">e is of Grid.GridPagerClickEventArgs</param>
        public void OnGridPagerItemClick(GridPagerClickEventArgs e)
        {
            // Raised by pager items such as EditUpdateGridPagerItem after they handle a command.
            // With no subscribers, nothing happens.
            if (GridPagerItemClick != null)
            {
                GridPagerItemClick(this, e);
            }
        }
        /// <summary>
        /// Returns the same field as PageSize, without a setter.
        /// </summary>
        public int MaximumRows
        {
            get
            {
                return this._maximumRows;
            }
        }
        public int PageSize
        {
            get
            {
                return this._maximumRows;
            }
            set
            {
                // Values below 1 are rejected. Setting the current value again does nothing.
                if (value < 1)
                {
                    throw new ArgumentOutOfRangeException("value");
                }
                if (value != this._maximumRows)
                {
                    this._maximumRows = value;
                    // After OnInit, the items are rebuilt first with the new size, and then the
                    // container is told without databinding. Before OnInit the value is only
                    // stored, and OnInit or LoadControlState sends it later.
                    if (this._initialized)
                    {
                        this.CreateGridPagerItems();
                        this.SetPagingParameters(this._startRowIndex, this._maximumRows, false);
                    }
                }
            }
        }
        public int StartRowIndex
        {
            get
            {
                return this._startRowIndex;
            }
        }
        protected virtual HtmlTextWriterTag TagKey
        {
            get
            {
                return HtmlTextWriterTag.Div;
            }
        }
        public int TotalRowCount
        {
            get
            {
                return this._totalRowCount;
            }
        }
        public virtual string PagingControlID
        {
            get
            {
                // An empty value makes FindPagingItemContainer search the naming container chain
                // instead of looking up an ID.
                object obj1 = this.ViewState["PagingControlID"];
                if (obj1 != null)
                {
                    return obj1.ToString();
                }
                return string.Empty;
            }
            set
            {
                this.ViewState["PagingControlID"] = value;
            }
        }

        internal String CssClass
        {
            get 
           {
                // Base class name to which GetResolvedSkin appends the skin.
                return PagerConstants.GridPagerSkin;
            }
          }
        public Unit Width
        {
            get
            {
                object result = this.ViewState["Width"];
                if (result == null)
                    return Unit.Empty;
                else
                    return (Unit)result;
            }
            set
            {
                // Stored only when it differs from the current value, so setting Unit.Empty on an
                // unset pager writes nothing to view state.
                if (value != Width)
                {
                    this.ViewState["Width"] = value;                   
                }
            }
        }

        public Unit Height
        {
            get
            {
                object result = this.ViewState["Height"];
                if (result == null)
                    return Unit.Empty;
                else
                    return (Unit)result;
            }
            set
            {
                if (value != Height)
                {
                    this.ViewState["Height"] = value;                 

                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating the current pager skin.
        /// </summary>
        /// <value>A Skin value that indicates the current pager skin.</value>
        /// <remarks>
        /// The skins available for the pager are:
        /// 
        /// Default 	- indicates the default skin
        /// </remarks>

        [DefaultValue("Default")]
        public string Skin
        {
                get
                {
                    // An unset skin falls back to PagerConstants.Default.
                    object obj1 = this.ViewState["Skin"];
                    if (obj1 != null)
                    {
                        return obj1.ToString();
                    }                    

                    return PagerConstants.Default;
                }
                set
                {
                    this.ViewState["Skin"] = value;                   
                }
         }

        internal string GetResolvedSkin()
        {
            // A "_" is inserted only when Skin lacks one. For example, Default gives
            // GridPager_Default, _Blue gives GridPager_Blue, and Office_Blue gives
            // GridPagerOffice_Blue.
            return CssClass +(!Skin.Contains("_")?"_" +Skin:Skin);
        }

        public IPagingContainer GetPagingContainer()
        {
            // Available only after OnInit, LoadControlState or OnLoad has located the container.
            // In design mode, OnInit never sets it.
            if (this._pagingContainer == null)
            {
                throw new InvalidOperationException("IPaging container not found");
            }
            return this._pagingContainer;
        }

        /// <summary>
        /// Finds paging item container
        /// </summary>
        protected virtual IPagingContainer FindPagingItemContainer()
        {
            IPagingContainer container;
            string text1 = this.PagingControlID;
            // With PagingControlID set, the whole page is searched for a control with that ID. A
            // miss throws rather than falling back to the naming container search.
            if (!string.IsNullOrEmpty(text1))
            {
                // PagerUtils searches from the page's top-level controls, so the target need not
                // share this pager's naming container.
                container = (IPagingContainer)PagerUtils.FindControl<IPagingContainer>(text1, this);
                if (container == null)
                {
                    throw new InvalidOperationException(string.Format(CultureInfo.CurrentCulture, "Control has not implemented IPagingContainer", new object[] { text1 }));
                }
                return container;
            }
            Control control1 = this.NamingContainer;
            // Walks outward from the nearest naming container until one implements
            // IPagingContainer. The Page itself is never tested, so reaching it ends the loop and
            // returns null.
            for (container = null; container == null && (control1 != (Control)this.Page); control1 = control1.NamingContainer)
            {
                if (control1 == null)
                {
                    // A null here, before reaching the Page, means the pager is not inside a
                    // page's control tree.
                    throw new InvalidOperationException("Could not find NamingContainer control"); 
                }
                container = control1 as IPagingContainer;
            }
            return container;
        }

        public virtual void SetPagingParameters(int startRowIndex, int maximumRows, bool databind)
        {
            // In design mode nothing is stored or sent.
            if (!DesignMode)
            {
            if (this._pagingContainer == null)
            {
                throw new InvalidOperationException("Paging parameters cannot be set");
            }
            // The local fields are updated before forwarding, so pager items rebuilt later use the
            // same values as the container.
            this._startRowIndex = startRowIndex;
            this._maximumRows = maximumRows;
            this._pagingContainer.SetPagingParameters(startRowIndex, maximumRows, databind);
            }
        }

        public virtual void SetEditingParameters(string editType)
        {
            if(!DesignMode)
            {
            if (this._pagingContainer == null)
            {
                throw new InvalidOperationException("Paging parameters cannot be set");
            }
            // Forwards a command name such as Edit, Update, Cancel or Delete, as sent by
            // EditUpdateGridPagerItem.
            this._pagingContainer.SetEditingParameters(editType);
        }
        }
      

        public override void DataBind()
        {
            base.DataBind();
            this.EnsureChildControls();
            this.DataBindChildren();
        }

        
        public void CreateGridPagerItems()
        {
            this._creatingGridPagerItems = true;
            // Previous item containers are discarded. Each call rebuilds everything from
            // PagerItems.
            this.Controls.Clear();
            if (this.PagerItems != null)
            {
                foreach (GridPagerItem item1 in this.PagerItems)
                {
                    GridPagerItemContainer container1 = new GridPagerItemContainer(item1, this);
                    // The container is added to Controls before DataBind and population. This puts
                    // it in the tree, so commands from its children bubble to this pager.
                    this.Controls.Add(container1);
                    container1.DataBind();
                    // Hidden items still get an empty container. Only visible items are filled,
                    // and each receives its position in PagerItems as fieldIndex.
                    if (item1.Visible)
                    {                        
                        item1.PopulateGridPagers(container1, this._startRowIndex, this._maximumRows, this._totalRowCount,this._pagerItems.IndexOf(item1));
                    }
                }
            }
            this._creatingGridPagerItems = false;
        }
        protected virtual void ConnectToEvents(IPagingContainer container)
        {
            if (container == null)
            {
                throw new ArgumentNullException("container");
            }
            // The only subscription this pager makes. It keeps the pager's row counts in step with
            // the container.
            container.TotalRowCountAvailable += new EventHandler<GridPagerEventArgs>(this.OnTotalRowCountAvailable);
        }

        private void OnTotalRowCountAvailable(object sender, GridPagerEventArgs e)
        {
            // The container's values replace the pager's own before the range check below.
            this._totalRowCount = e.TotalRowCount;
            this._startRowIndex = e.StartRowIndex;
            this._maximumRows = e.MaximumRows;
            // The start is out of range only when there are rows and the start index is at or past
            // the last row. A total of 0, or a valid start, goes to the rebuild branch.
            if ((this._totalRowCount <= this._startRowIndex) && (this._totalRowCount > 0))
            {
                if (this._startRowIndex < 0)
                {
                    this._startRowIndex = 0;
                }
                if (this._startRowIndex >= this._totalRowCount)
                {
                        // Moves to the first row of the last page. With 25 rows and 12 per page,
                        // start 30 becomes 24 - 24 % 12 = 24; with 30 rows it becomes 29 - 29 % 12
                        // = 24.
                        _startRowIndex = (_totalRowCount - 1) - ((_totalRowCount - 1) % _maximumRows);                  
                }

                // Asks the container to rebind at the corrected start. Items are not rebuilt in
                // this branch.
                _pagingContainer.SetPagingParameters(_startRowIndex, _maximumRows, true); 
                
              
            }
            else if (!this._creatingGridPagerItems)
            {
                // Skipped while a rebuild is already in progress.
                this.CreateGridPagerItems();
            }
        }

        protected override bool OnBubbleEvent(object source, EventArgs args)
        {
            // Only commands wrapped by a GridPagerItemContainer are handled. Anything else returns
            // false and keeps bubbling.
            GridPagerCommandEventArgs e = args as GridPagerCommandEventArgs;
            bool flag1 = false;
            if (e != null)
            {
                GridPagerItemContainer item1 = e.Item;
                if ((item1 != null) && (item1.PagerItem != null))
                {
                    // The item that owns the container handles the command, and returning true
                    // stops further bubbling.
                    item1.PagerItem.HandleEvent(e);
                    flag1 = true;
                }
            }
            return flag1;
        }

        protected override void OnInit(EventArgs e)
        {
            base.OnInit(e);
            // In design mode no container is searched for and control state is not registered, but
            // the pager still counts as initialized.
            if (!DesignMode)
            {
            this._pagingContainer = this.FindPagingItemContainer();
            if (this._pagingContainer != null)
            {
                this.ConnectToEvents(this._pagingContainer);
                // Sends the current values now. On postback, LoadControlState runs after OnInit
                // and sends the restored values again.
                this._pagingContainer.SetPagingParameters(this._startRowIndex, this._maximumRows, false);
                this._setPageProperties = true;
            }
            if (this.Page != null)
            {
                // Without this registration, ASP.NET does not call SaveControlState and
                // LoadControlState for this control.
                this.Page.RegisterRequiresControlState(this);
            }
            }
            this._initialized = true;
        }

        protected override void OnLoad(EventArgs e)
        {
            // Fallback for when OnInit did not find a container, for example when the naming
            // container search reached the Page. At this point a missing container is an error.
            if (this._pagingContainer == null)
            {
                this._pagingContainer = this.FindPagingItemContainer();
            }
            if (this._pagingContainer == null)
            {
                throw new InvalidOperationException("No Paging container found");
            }
            // Subscribes and sends parameters only if neither OnInit nor LoadControlState already
            // did, so the handler is not attached twice.
            if (!this._setPageProperties)
            {
                this.ConnectToEvents(this._pagingContainer);
                this._pagingContainer.SetPagingParameters(this._startRowIndex, this._maximumRows, false);
                this._setPageProperties = true;
            }
            base.OnLoad(e);
        }

        protected virtual void RecreateChildControls()
        {
            // Clearing ChildControlsCreated makes EnsureChildControls run CreateChildControls
            // again.
            this.ChildControlsCreated = false;
            this.EnsureChildControls();
        }

        protected override void LoadControlState(object savedState)
        {
            // Defaults are applied first. Any null slot, or a saved state that is not an array,
            // leaves them in place.
            this._startRowIndex = 0;
            this._maximumRows = 12;
            this._totalRowCount = -1;
            // Slots are [0] base control state, [1] start row, [2] page size and [3] total count,
            // as laid out by SaveControlState.
            object[] states = savedState as object[];
            if (states != null)
            {
                base.LoadControlState(states[0]);
                if (states[1] != null)
                {
                    this._startRowIndex = ((int)states[1]);
                }
                if (states[2] != null)
                {
                    this._maximumRows = ((int)states[2]);
                }
                if (states[3] != null)
                {
                    this._totalRowCount = ((int)states[3]);
                }
            }
            else
            {
                base.LoadControlState(savedState);
            }
            // Control state loads before OnLoad, so the container may have to be found and
            // subscribed to here.
            if (this._pagingContainer == null)
            {
                this._pagingContainer = this.FindPagingItemContainer();
                if (this._pagingContainer == null)
                {
                    throw new InvalidOperationException("No Paging container found");
                }
                this.ConnectToEvents(this._pagingContainer);
            }
            // Restored values are pushed without databinding, and the first parameters are marked
            // as sent.
            this._pagingContainer.SetPagingParameters(this._startRowIndex, this._maximumRows, false);
            this._setPageProperties = true;
        }

        internal Design.GridPagerDesigner PagerDesigner
        {
            get
            {
                return designer;
            }
            set
            {
                designer = value;
            }
        }

        protected override object SaveControlState()
        {
            object obj1 = base.SaveControlState();
            // Returns null, storing nothing, when the base state is null and start, size and total
            // are 0, 12 and -1.
            if (((obj1 != null) || (this._startRowIndex != 0)) || ((this._maximumRows != 12) || (this._totalRowCount != -1)))
            {
                object[] objectArray1 = new object[4];
                objectArray1[0] = obj1;
                // The ternaries store the same numbers, except that a total of -1 is written as 0.
                objectArray1[1] = (this._startRowIndex == 0) ? (object)0 : (object)this._startRowIndex;
                objectArray1[2] = (this._maximumRows == 12) ? (object)12 : (object)this._maximumRows;
                objectArray1[3] = (this._totalRowCount == -1) ? (object)0 : (object)this._totalRowCount;
                return objectArray1;
            }
            return null;
        }

        protected override void LoadViewState(object savedState)
        {
            if (savedState != null)
            {
                // Slot [0] is the base view state and [1] is the PagerItems state. Reading
                // PagerItems creates the collection if needed.
                object[] objArray = (object[])savedState;
                base.LoadViewState(objArray[0]);
                if (objArray[1] != null)
                {
                    ((System.Web.UI.IStateManager)this.PagerItems).LoadViewState(objArray[1]);
                }                
            }
        }

        protected override object SaveViewState()
        {
           
            object state = base.SaveViewState();
            // Item state is saved only if the collection exists. The two-slot array is returned
            // even when both slots are null.
            object obj2 = (this._pagerItems != null) ? ((System.Web.UI.IStateManager)this._pagerItems).SaveViewState() : null;            
            object[] objArray = new object[2];
            objArray[0] = state;
            objArray[1] = obj2;

            return objArray;
        }

        protected override void TrackViewState()
        {
            // Also starts tracking on the items collection, so changes made after Init are saved.
            base.TrackViewState();
            if (this._pagerItems != null)
            {
                ((IStateManager)this._pagerItems).TrackViewState();
            }
        }

        protected override void Render(HtmlTextWriter writer)
		{
			// The designer has no container, so a report of 101 rows starting at row 0 at the
			// current page size is passed through OnTotalRowCountAvailable. That call takes the
			// rebuild branch and fills the items. PagerDesigner is cleared during the call and
			// restored afterwards.
			if(DesignMode) {
				// set the row count to something enough to fill up the pager bar
				GridPagerDesigner backupDesigner = null;
				backupDesigner = PagerDesigner;
				PagerDesigner = null;
				EnsureChildControls();
				OnTotalRowCountAvailable(null, new GridPagerEventArgs(0, PageSize, 101));
				PagerDesigner = backupDesigner;
			}
			// Writes the div with its attributes, then the child controls through base.Render,
			// then closes the div.
			RenderBeginTag(writer);
			RenderContents(writer);
			writer.RenderEndTag();
		}

        
        public virtual void RenderBeginTag(HtmlTextWriter writer)
        {
            this.AddAttributesToRender(writer);
            writer.RenderBeginTag(this.TagKey);
        }
      
        protected virtual void RenderContents(HtmlTextWriter writer)
        {
            base.Render(writer);
        }

        //Interface implementation
        public string GetAttribute(string key)
        {
            // Returns null without creating the collection when no attribute was set.
            return this._attributes == null ? null : this._attributes[key];
        }

        public void SetAttribute(string key, string value)
        {
            // Creates the collection on first use.
            this.Attributes[key] = value;
        }

        private void OnItemsChanged(object sender, EventArgs args)
        {
            // Changes made before OnInit, such as those from markup parsing, are ignored.
            if (this._initialized)
            {
                this.SetPagingParameters(this._startRowIndex, this._maximumRows, true);
            }
        }

        #region Private members

        /// <summary>
        /// Set by OnInit, LoadControlState or OnLoad. SetPagingParameters, SetEditingParameters and
        /// GetPagingContainer throw while it is null.
        /// </summary>
        private IPagingContainer _pagingContainer;

        //Private variables for Design Surface
        private GridPagerDesigner designer;
        #endregion Private members

    }


    /// <summary>
    /// Carries the pager item and the command source, alongside the command name and argument
    /// copied from the original args.
    /// </summary>
    public class GridPagerItemEventArgs : CommandEventArgs
    {
        private object _commandSource;
        private GridPagerItem _item;
        public object CommandSource
        {
            get
            {
                return _commandSource;
            }
        }
        public GridPagerItem PagerItem
        {
            get
            {
                return _item;
            }
        }
        public GridPagerItemEventArgs(GridPagerItem item, object commandSource, CommandEventArgs originalArgs)
            : base(originalArgs)
        {
            this._item = item;
            this._commandSource = commandSource;
        } 
    }

    /// <summary>
    /// Built by GridPagerItemContainer.OnBubbleEvent and consumed by GridPager.OnBubbleEvent, which
    /// uses Item to find the pager item to call.
    /// </summary>
    public class GridPagerCommandEventArgs : CommandEventArgs
    {
        private object commandSource;
        private GridPagerItemContainer item;
        public object CommandSource
        {
            get
            {
                return commandSource;
            }
        }

        public GridPagerItemContainer Item
        {
            get
            {
                return item;
            }
        }

        public GridPagerCommandEventArgs(GridPagerItemContainer item, object commandSource, CommandEventArgs originalArgs) : base(originalArgs)
        {
            this.item = item;
            this.commandSource = commandSource;
        }
    }


    /// <summary>
    /// Raised by the paging container through TotalRowCountAvailable. The constructor takes start,
    /// size and total in that order.
    /// </summary>
    public class GridPagerEventArgs : EventArgs
    {
        // Fields
        private int _maximumRows;
        private int _startRowIndex;
        private int _totalRowCount;

        // Properties
        public int MaximumRows
        {
            get
            {
                return this._maximumRows;
            }
        }

        public int StartRowIndex
        {
            get
            {
                return this._startRowIndex;
            }
        }

        public int TotalRowCount
        {
            get
            {
                return this._totalRowCount;
            }
        }

        public GridPagerEventArgs(int startRowIndex, int maximumRows, int totalRowCount)
        {
            this._startRowIndex = startRowIndex;
            this._maximumRows = maximumRows;
            this._totalRowCount = totalRowCount;
        }
    }

    /// <summary>
    /// TotalRowCount is settable so that a handler can supply the count.
    /// </summary>
    public class GridPagerOnDemandTotalRowCountArgs : EventArgs
    {
        private int _totalRowCount;
        public int TotalRowCount
        {
            get { return _totalRowCount; }
            set { _totalRowCount = value; }
        }
    }

    /// <summary>
    /// PagedRows and MaximumRows are fixed at construction. A handler returns the data through
    /// PagedDataSource.
    /// </summary>
    public class GridPagerOnDemandDataSourceLoadArgs:EventArgs
    {
        private int _pagedRows;
        private int _maximumRows;
        private object _pagedDataSource;

        public int PagedRows
        {
            get
            {
                return _pagedRows;
            }
        }

        public int MaximumRows
        {
            get
            {
                return _maximumRows;
            }
        }

        public object PagedDataSource
        {
            get
            {
                return _pagedDataSource;
            }
            set
            {
                _pagedDataSource = value;
            }
        }

        public GridPagerOnDemandDataSourceLoadArgs(int pagedRows, int maximumRows)
        {
            _pagedRows = pagedRows;
            _maximumRows = maximumRows;
        }
       
    }

    /// <summary>
    /// Snapshot of the pager's row counts plus the command name. EditUpdateGridPagerItem builds it
    /// before forwarding the command.
    /// </summary>
    public class GridPagerClickEventArgs : EventArgs
    {
        private int _maximumRows;
        private string _commandName;
        private int _startRowIndex;
        private int _totalRowCount;

        public int MaximumRows
        {
            get
            {
                return this._maximumRows;
            }
        }

        public string CommandName
        {
            get
            {
                return this._commandName;
            }
        }
        public int StartRowIndex
        {
            get
            {
                return this._startRowIndex;
            }
        }
        public int TotalRowCount
        {
            get
            {
                return this._totalRowCount;
            }
        }

        public GridPagerClickEventArgs(int startRowIndex, int maximumRows, int totalRowCount, string commandName)
        {
            this._startRowIndex = startRowIndex;
            this._maximumRows = maximumRows;
            this._totalRowCount = totalRowCount;
            this._commandName = commandName;
        }
    }

    /// <summary>
    /// One is created per pager item by GridPager.CreateGridPagerItems. As a naming container, it
    /// keeps child IDs unique across items.
    /// </summary>
    public class GridPagerItemContainer : Control, INamingContainer
    {
        private GridPagerItem _gridPagerItem;
        private GridPager _gridPager;

        public GridPagerItemContainer(GridPagerItem gridPagerItem, GridPager gridPager)
        {
            this._gridPagerItem = gridPagerItem;
            this._gridPager = gridPager;           
        }

        public GridPagerItem PagerItem
        {
            get
            {
                return _gridPagerItem;
            }
        }

        public GridPager Pager
        {
            get
            {
                return _gridPager;
            }
        }

        public override void DataBind()
        {           
            base.DataBind();
            // Ensures the child controls exist after binding.
            this.EnsureChildControls();
        }


        protected override bool OnBubbleEvent(object source, EventArgs args)
        {
            // Any command from a child is rewrapped with this container as Item and re-raised with
            // this container as source. Returning true stops the original args from bubbling
            // further.
            if (args is CommandEventArgs)
            {
                GridPagerCommandEventArgs commandArgs = new GridPagerCommandEventArgs(this, source, (CommandEventArgs)args);
                this.RaiseBubbleEvent(this, commandArgs);
                return true;
            }
            return false;
        }
       
    }

}
