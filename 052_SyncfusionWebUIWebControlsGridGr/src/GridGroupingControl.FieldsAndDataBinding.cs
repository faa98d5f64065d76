/*
 * Supplies design-time property discovery, binding to a DataSourceID, inline-style helpers,
 * row-change events for a bound DataSourceControl, and the auto-format surface of the grouping
 * grid control. ICustomTypeDescriptor.GetProperties merges the control's own properties with one
 * synthesized descriptor per nested relation table descriptor. It caches the merged collection
 * across calls in pdcCache, tdPropertiesCache and the count fields, and rebuilds it only when
 * those change. DataBind clears the hierarchy at design time, stops early when an engine source
 * list is keyed to DataSourceID, or falls through to the base binding. Auto-format queries go to a
 * GridAutoFormatImpl that is created on first use.
 */
using System;
using System.Data.OleDb;
using System.Data.Common;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Runtime.Serialization.Formatters.Binary;
using System.Security.Permissions;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Xml.Serialization;
using Syncfusion.Grouping;
using Syncfusion.Windows.Forms.Grid;
using WebForms = Syncfusion.Windows.Forms.Grid;
using Syncfusion.Web.UI.WebControls.Shared;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Web.UI.WebControls.Shared.Common.Designers;
using Syncfusion.Web.UI.WebControls.Shared.Common.Cache;
using Syncfusion.Web.UI.WebControls.Shared.Common.Exceptions;
using Syncfusion.Web.UI.WebControls.Shared.Common.Sorting;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;


namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    public partial class GridGroupingControl : CallbackDataBoundControl,
        IAutoFormat, IPagingContainer, IPageableItemContainer,
        IImagePropertiesOwner, IPropertiesCollectionOwner, IOptionsOwner, IPostBackEventHandler,
        ICustomTypeDescriptor, ITableEventsTarget, IScriptProviderService
    {
        private bool m_bEnsureSelection = true;
        private bool m_bMaintainRowHeight = true;
        private bool m_bIsInitializing = true;
        private int sortImgWidth = 18;
        private int groupImgWidth = 15;
        private int arrowImgWidth = 11;
        internal Color brightBtnBorder = Color.Empty;
        internal Color darkBtnBorder = Color.Empty;
        private Hashtable headerSamples = new Hashtable();
        private Color m_cDragSelectionBackColor = Color.Yellow;
        private string m_sClientSideOnContextMenu = string.Empty;
        private string m_sClientSideOnSelectionChanged = string.Empty;
        private string m_sClientSideOnRecordClick = string.Empty;
        private ArrayList visibleSelectedRows = new ArrayList();
        private bool m_bShouldRestoreScrollPosition = true;

        private readonly string InitializeEssentialGridObjectScriptKey =
            "InitializeEssentialGridObject";
        private Hashtable htTablesByTdid = new Hashtable();

        private string warningMessage = string.Empty;

        public Dictionary<string, string> MaskCollection = new Dictionary<string, string>();
        public Dictionary<string, List<string>> ComboBoxCollection = new Dictionary<string, List<string>>();
        private int editControlIndex = -1;
        private int focusedColumnIndex = -1;
        private string _sClientSideOnRowMouseOver = string.Empty;
        private string _sClientSideOnRowMouseOut = string.Empty;
        private string _sClientSideOnBeginDragRows = string.Empty;
        private string _sClientSideRowsDropping = string.Empty;
        private string m_sClientSideOnCellValidate = string.Empty;

        private string versionInfo = "";

        /// <summary>
        /// Merges the control's reflected properties with relation-table descriptors into one
        /// collection that is reused between calls. The incoming attribute filter is not applied.
        /// Properties are read with an empty filter and noCustomTypeDesc set to true, so
        /// TypeDescriptor does not call back into this method.
        /// </summary>
        PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties(Attribute[] attributes)
        {
            PropertyDescriptorCollection originalCollection = TypeDescriptor.GetProperties(this, new Attribute[] { }, true);
            // Refreshes the stored reflected properties the first time, or whenever their count
            // differs from the last snapshot.
            if (typeProperties == null || originalCollection.Count != pdcPropertiesCount)
            {
                pdcPropertiesCount = originalCollection.Count;
                this.typeProperties = originalCollection;
            }

            ArrayList tdPropArray = new ArrayList();

            // Every synthesized table-descriptor property shares these attributes. It is
            // browsable, hidden from designer and XML serialization, forces a full property
            // refresh when changed, and is grouped under its own category.
            Attribute[] atts = new Attribute[] {new BrowsableAttribute(true), 
                    new DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),
                    new XmlIgnoreAttribute(),
                    new RefreshPropertiesAttribute(RefreshProperties.All),
                    new CategoryAttribute("TableDescriptors") 
                };
            // Each descriptor name is the root name with every relation name on the path appended.
            // For example, root "Orders" with relation "Items" gives "OrdersItems", and a child
            // relation "Parts" under it gives "OrdersItemsParts".
            string tdName = this.TableDescriptor.Name;
            foreach (RelationDescriptor rd in this.TableDescriptor.Relations)
                AddRelations(tdPropArray, rd.ChildTableDescriptor, tdName + rd.Name, atts);

            // The relation list counts as unchanged only when the count matches, the
            // reflected-property count matches the previous call, and every name matches at the
            // same position.
            bool isTdPropSame = true;
            if (tdPropertiesCache.Count != tdPropArray.Count ||
                typePropertiesCount != this.typeProperties.Count)
            {
                isTdPropSame = false;
            }
            else
            {
                for (int i = 0; i < tdPropertiesCache.Count; i++)
                {
                    if (((PropertyDescriptor)tdPropertiesCache[i]).Name != ((PropertyDescriptor)tdPropArray[i]).Name)
                    {
                        isTdPropSame = false;
                        break;
                    }
                }
            }

            // The snapshots are updated before the rebuild check, so the next call compares
            // against this call's results.
            this.typePropertiesCount = this.typeProperties.Count;
            this.tdPropertiesCache = tdPropArray;

            // Rebuilds when no collection exists yet or anything differed. Reflected properties
            // come first and relation descriptors follow. For example, 120 reflected properties
            // and 2 relations give 122 entries, with the relation descriptors at indices 120 and
            // 121.
            if (this.pdcCache == null || !isTdPropSame)
            {
                PropertyDescriptor[] properties = new PropertyDescriptor[this.typeProperties.Count + tdPropArray.Count];
                this.typeProperties.CopyTo(properties, 0);
                tdPropArray.CopyTo(properties, this.typeProperties.Count);
                this.pdcCache = new PropertyDescriptorCollection(properties);
            }
            return this.pdcCache;
        }

            

        /// <summary>
        /// Adds the descriptor for this table before recursing into its child relations, so the
        /// list is in depth-first pre-order. That order is what the positional name comparison in
        /// GetProperties depends on.
        /// </summary>
        private void AddRelations(ArrayList pds, TableDescriptor tableDescriptor, string name, Attribute[] att)
        {
            pds.Add(new Design.GridTableDescriptorPropertyDescriptor(name, tableDescriptor, att));
            foreach (RelationDescriptor rd in tableDescriptor.Relations)
                AddRelations(pds, rd.ChildTableDescriptor, name + rd.Name, att);
        }

        /// <summary>
        /// Every property, including the synthesized relation descriptors, resolves to this control
        /// instance as its owner.
        /// </summary>
        object ICustomTypeDescriptor.GetPropertyOwner(PropertyDescriptor pd)
        {
            return this;
        }

        /// <summary>
        /// Commits a pending edit on the current table so that later operations see the record in
        /// browse mode.
        /// </summary>
        private void CheckBrowseMode()
        {
            if (this.IsEditing == true)
                this.CurrentTable.EndEdit();
        }

        /// <summary>
        /// Walks up the naming containers until one reports a Page. Returns null when none in the
        /// chain is attached to a page.
        /// </summary>
        private Page GetPage()
        {
            Page page = this.Page;
            Control control = this.NamingContainer;
            while ((page == null) && (control != null))
            {
                page = control.Page;
                control = control.NamingContainer;
            }
            return page;
        }

        /// <summary>
        /// The default path is never stored in ViewState. Assigning it writes null, so the getter
        /// falls back to the default. Any other value, including String.Empty, is stored as given
        /// and returned trimmed.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DefaultValue("/Syncfusion_6_4_0_15/Resources/GroupingGridWeb/Images/"), Browsable(false), Description("Specifies the root path of all images used by the grid control.  Specify String.Empty to make it use the embedded resources.")]
        public string ImageFilesPath
        {
            get
            {
                object obj2 = base.ViewState["ImagesPath"];
                if (obj2 == null)
                    return "/Syncfusion_6_4_0_15/Resources/GroupingGridWeb/Images/";
                else
                    return ((string)obj2).Trim();
            }
            set
            {
                base.ViewState["ImagesPath"] = (value != "/Syncfusion_6_4_0_15/Resources/GroupingGridWeb/Images/") ? value : null;
            }
        }

        /// <summary>
        /// The TableStyle is backed by the control's ViewState, so style settings persist across
        /// postbacks. It starts with grid lines on both axes and zero cell padding and spacing.
        /// </summary>
        protected override Style CreateControlStyle()
        {

            TableStyle style = new TableStyle(base.ViewState);
            style.GridLines = GridLines.Both;
            style.CellPadding = 0;
            style.CellSpacing = 0;
            return style;
        }

        /// <summary>
        /// Copies each entry into the control's inline style. Every value must be a string, or the
        /// cast throws InvalidCastException.
        /// </summary>
        private void AddStylesToControl(WebControl c, Hashtable attributes)
        {
            foreach (string key in attributes.Keys)
            {
                c.Style.Add(key, (string)attributes[key]);
            }
        }

        /// <summary>
        /// Builds a CSS declaration string such as "color:red;width:10px;". Hashtable order is not
        /// defined, so declaration order can vary. An empty table yields "".
        /// </summary>
        private string GetStyleHtml(Hashtable attributes)
        {
            string styleTxt = "";
            foreach (string key in attributes.Keys)
            {
                styleTxt += key + ":" + (string)attributes[key] + ";";
            }
            return styleTxt;

        }
        /// <summary>
        /// Same copy as AddStylesToControl, but into any CssStyleCollection, such as a cell's or
        /// row's style.
        /// </summary>
        internal void AddStyleAttributes(CssStyleCollection collection, Hashtable attributes)
        {
            foreach (string key in attributes.Keys)
            {
                collection.Add(key, (string)attributes[key]);
            }
        }


        /// <summary>
        /// Copies every key of one style collection into another. The values are already strings,
        /// so no cast is needed.
        /// </summary>
        internal void AddStyleAttributes(CssStyleCollection dest, CssStyleCollection source)
        {
            foreach (string key in source.Keys)
            {
                dest.Add(key, source[key]);
            }
        }

        #region Databinding events

        /// <summary>
        /// Occurs before updating a record in the bound DataSourceControl. Good place to validate.
        /// </summary>
        [Category("Data"),
		Description("Occurs before updating a record in the bound DataSourceControl. Good place to validate.")]
        public event GridDataSourceControlRowUpdateEventHandler DataSourceControlRowUpdating
        {
            add { this.bd += value; }
            remove { this.bd -= value; }
        }

        /// <summary>
        /// Occurs after updating a record in the bound DataSourceControl.
        /// </summary>
        [Category("Data"), Description("Occurs after updating a record in the bound DataSourceControl.")]
        public event GridDataSourceControlRowUpdatedEventHandler DataSourceControlRowUpdated
        {
            add { this.be += value; }
            remove { this.be -= value; }
        }

        /// <summary>
        /// Occurs before deleting a record in the bound DataSourceControl. Good place to validate.
        /// </summary>
        [Category("Data"),
		Description("Occurs before deleting a record in the bound DataSourceControl. Good place to validate.")]
        public event GridDataSourceControlRowDeleteEventHandler DataSourceControlRowDeleting
        {
            add { this.bf += value; }
            remove { this.bf -= value; }
        }

        /// <summary>
        /// Occurs after deleting a record in the bound DataSourceControl.
        /// </summary>
        [Category("Data"),
        Description("Occurs after deleting a record in the bound DataSourceControl.")]
        public event GridDataSourceControlRowDeletedEventHandler DataSourceControlRowDeleted
        {
            add { this.bg += value; }
            remove { this.bg -= value; }
        }

        /// <summary>
        /// Occurs before adding a new record in the bound DataSourceControl. Good place to validate.
        /// </summary>
        [Category("Data"), 
		Description("Occurs before adding a new record in the bound DataSourceControl. Good place to validate.")]
        public event GridDataSourceControlRowAddingEventHandler DataSourceControlRowAdding
        {
            add { this.bh += value; }
            remove { this.bh -= value; }
        }

        /// <summary>
        /// Occurs after adding a new record in the bound DataSourceControl.
        /// </summary>
        [Category("Data"), Description("Occurs after adding a new record in the bound DataSourceControl.")]
        public event GridDataSourceControlRowAddedEventHandler DataSourceControlRowAdded
        {
            add { this.bj += value; }
            remove { this.bj -= value; }
        }
        #endregion Databinding events
		
        #region DataSourceControl support: raising events 
        /// <summary>
        /// These six raisers invoke their subscribers only when at least one is attached. Derived
        /// controls can override them to act before or instead of the handlers.
        /// </summary>
        protected virtual void OnDataSourceControlRowUpdating(GridDataSourceControlRowUpdateEventArgs e)
        {
            if (this.bd != null)
            {
                this.bd(this, e);
            }
        }

        protected virtual void OnDataSourceControlRowUpdated(GridDataSourceControlRowUpdatedEventArgs e)
        {
            if (this.be != null)
            {
                this.be(this, e);
            }
        }

        protected virtual void OnDataSourceControlRowDeleting(GridDataSourceControlRowDeleteEventArgs e)
        {
            if (this.bf != null)
            {
                this.bf(this, e);
            }
        }

        protected virtual void OnDataSourceControlRowDeleted(GridDataSourceControlRowDeletedEventArgs e)
        {
            if (this.bg != null)
            {
                this.bg(this, e);
            }
        }

        protected virtual void OnDataSourceControlRowAdding(GridDataSourceControlRowAddingEventArgs e)
        {
            if (this.bh != null)
            {
                this.bh(this, e);
            }
        }

        protected virtual void OnDataSourceControlRowAdded(GridDataSourceControlRowAddedEventArgs e)
        {
            if (this.bj != null)
            {
                this.bj(this, e);
            }
        }
        #endregion DataSourceControl support: raising events


        /// <summary>
        /// At design time only the control hierarchy is cleared, and base binding still runs
        /// afterwards.
        /// </summary>
        public override void DataBind()
        {
            if (DesignTime)
                ClearControlHierarchy();
            else
            {
                // Looks for a source-list entry whose value text equals DataSourceID. Its key then
                // selects the matching list in the engine's SourceListSet.
                foreach (DictionaryEntry entry in this.SourceListSet)
                {
                    if (entry.Value.ToString() == this.DataSourceID)
                    {
                        SourceListSetEntry sourceListSetEntry = Engine.SourceListSet[entry.Key.ToString()];
                        if (sourceListSetEntry != null)
                        {
                            // Only on the first request and while inEnsureDataBound does the
                            // engine list become the DataSource, with the table descriptor renamed
                            // to the entry key. Both binding-required flags are then cleared, so
                            // the base data-source path is not asked to bind again.
                            if (!Page.IsPostBack && inEnsureDataBound)
                            {
                                this.DataSource = sourceListSetEntry.List;
                                this.Table.TableDescriptor.Name = entry.Key.ToString();
                                base.RequiresDataBinding = false;
                                m_bRequiresBindToNull = false;
                            }
                            // Once a matching engine entry exists, the method returns even on a
                            // postback, and base.DataBind is skipped entirely.
                            return;
                        }
                    }

                }
            }
            // Ordinary binding through the base control, after which the bind-to-null request is
            // considered satisfied.
            base.DataBind();
            this.m_bRequiresBindToNull = false;
        }
        /// <summary>
        /// Auto-formatting is active for any AutoFormat value other than "None", and the getter of
        /// that property maps a null or empty value to "None".
        /// </summary>
        internal bool UseAutoFormat
        {
            get
            {
                return this.AutoFormat != "None";
            }
        }

        private int typePropertiesCount = -1;
        internal ArrayList tdPropertiesCache = new ArrayList();
        private int pdcPropertiesCount = -1;

        /// <summary>
        /// The base constructor receives "_ggc" and a null string. License validation runs only
        /// when the security permission check succeeds. Every construction re-initializes
        /// GridFactoryProvider with a new GridGroupingCellObjectFactory.
        /// </summary>
        public GridGroupingControl()
            : base("_ggc", (string)null)
        {
            if (Utilities.IsSecurityPermissionAvailable())
                Utilities.ValidateLicense(typeof(GridGroupingControl));
            brightBtnBorder = Color.FromKnownColor(KnownColor.White);
            darkBtnBorder = Color.FromKnownColor(KnownColor.Gray);
            base.CallbackEnabler.WaitingPopupText = c_sDefaultWaitingPopupText;
            buttonBars = new ButtonBarCollection(this);
            GridFactoryProvider.Init(new GridGroupingCellObjectFactory());
        }

        /// <summary>
        /// In the designer, saved images are cleared; at run time the Scripter is cleared when one
        /// exists. Base disposal follows in both cases.
        /// </summary>
        public override void Dispose()
        {
            if (InDesigner)
                ImageHolder.ClearSavedImages();
            else if (Scripter != null)
                Scripter.Clear();
            base.Dispose();
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public bool InDesigner
        {
            get
            {
                return DesignTime;
            }
        }

        /// <summary>
        /// Builds the embedded resource name from the images namespace plus the trimmed file name,
        /// for example "...Resources.Images." + "sort.gif". Any exception, such as from a null Page
        /// or a null file name, is swallowed and an empty string is returned.
        /// </summary>
        string IImagePropertiesOwner.GetResolvedImageFilesPath(string filename)
        {
            string url = string.Empty;
            try
            {
                url = this.Page.ClientScript.GetWebResourceUrl(typeof(GridGroupingControl), "Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources.Images." + filename.Trim());
            }
            catch (Exception)
            {
            }
            return url;
        }

        private void ResolveResourceFiles()
        {

        }
        /// <summary>
        /// A null or empty ViewState value reads back as "None". Any other string is returned
        /// exactly as stored.
        /// </summary>
        [
            Bindable(true),
            DefaultValue("None"),
            TypeConverter(typeof(AutoFormatAsStringConverter)),
            Category("Appearance"),
            Description("Predefined set of colors, border styles, and other settings."),
            Browsable(true)
        ]
        public string AutoFormat
        {
            get
            {
                string result = (string)ViewState["AutoFormat"];
                if (String.IsNullOrEmpty(result))
                    return "None";
                return (string)ViewState["AutoFormat"];
            }
            set
            {
                ViewState["AutoFormat"] = value;
            }
        }

        /// <summary>
        /// Creates the auto-format implementation on first access and reuses it for every later
        /// IAutoFormat call.
        /// </summary>
        internal GridAutoFormatImpl OwnAutoFormatImpl
        {
            get
            {
                if (m_mafAutoFormatImpl == null)
                    m_mafAutoFormatImpl = new GridAutoFormatImpl(this);

                return m_mafAutoFormatImpl;
            }
        }

        string[] IAutoFormat.AutoFormats
        {
            get
            {
                return OwnAutoFormatImpl.AutoFormats;
            }
        }

        /// <summary>
        /// Always reports that auto-format items exist, regardless of what AutoFormats returns.
        /// </summary>
        bool IAutoFormat.HasItems
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Delegates to the shared implementation, which resolves the stylesheet link for the named
        /// format.
        /// </summary>
        string IAutoFormat.GetAutoFormatCSSLink(string sAutoFormat)
        {
            return OwnAutoFormatImpl.GetAutoFormatCSSLink(sAutoFormat);
        }

        CommonAutoFormatBase IAutoFormat.GetCurrentAutoFormat()
        {
            return OwnAutoFormatImpl.GetCurrentAutoFormat();
        }

        private Hashtable htIndentInfo = new Hashtable();
        private Hashtable uniqueIdPropNameVsPropValue = new Hashtable();
    }
}
