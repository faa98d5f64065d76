/*
 * Keeps the grid control's appearance and data settings in three places. Cell spacing, grid lines
 * and the background image live on the web control's table style. Border collapse, caching mode,
 * the view-state switches, RTL and the many button and header colours live in the ViewState bag.
 * Most remaining properties forward to a grid engine that is created on the first read of Engine,
 * through the OnCreateEngine hook, and is then initialised and given this control and an update
 * helper, so any property that touches Engine creates it. ViewState-backed properties leave their
 * default unstored and read a missing entry back as that default, so only changed values travel
 * with the page.
 */
using System;
using System.Web;
using System.Drawing;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.ComponentModel;
using System.Windows.Forms;
using System.Security.Permissions;
using System.IO.Compression;
using System.Web.UI.HtmlControls;
using System.Xml.Serialization;
using Syncfusion.Windows.Forms;
using Syncfusion.Styles;
using Syncfusion.Grouping;
using Syncfusion.Data;
using Syncfusion.Data.Extensions;

using Syncfusion.Web.UI;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Windows.Forms.Grid.Grouping;

using System.Diagnostics.CodeAnalysis;
using System.Web.UI.Design;
using System.ComponentModel.Design;

using BorderStyle = System.Web.UI.WebControls.BorderStyle;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	#region GridGroupingControl

	/// <summary>Represents a web control that displays nested grouping grids in various forms.</summary>
	public partial class GridGroupingControl 
        : CallbackDataBoundControl, IAutoFormat, IPagingContainer, IPageableItemContainer, IImagePropertiesOwner, IPropertiesCollectionOwner, IOptionsOwner, IPostBackEventHandler, ICustomTypeDescriptor, ITableEventsTarget, IScriptProviderService
	{
		#region public GridGroupingControl.CellSpacing
		/// <summary>Gets or sets the distance between table cells.</summary>
		[Bindable(true)]
		[DefaultValue(0)]
		[Description("Gets or sets the distance between table cells.")]
		[Category("Layout")]
		public virtual int CellSpacing 
		{
            // Reading ControlStyle would create the style object, so the getter checks
            // ControlStyleCreated first and reports 0 without creating anything until some setter
            // has written a style. The cast requires the control style to be a TableStyle; any
            // other style type makes it throw.
            get 
            {
                if (ControlStyleCreated)
                {
                    return ((TableStyle)base.ControlStyle).CellSpacing;
                }
                return 0;
            }
            // Going through ControlStyle here creates the TableStyle on first assignment, so after
            // any set the getter takes the branch that reads the stored value.
            set 
            {
                ((TableStyle)base.ControlStyle).CellSpacing = value;
            }
		}
		#endregion


		#region public GridGroupingControl.GridLines
		/// <summary>Gets or sets a value that speciwfies whether the border between the cells of the table control is displayed.</summary>
		[Bindable(true)]
		[DefaultValue(GridLines.Both)]
		[Category("Appearance")]
		[Description("Gets or sets a value that specifies whether the border between the cells of the table control is displayed.")]
		public virtual GridLines GridLines 
		{
            // Same guard as CellSpacing: before the control style exists the getter answers
            // GridLines.None and leaves the style uncreated.
            get 
            {
                if (ControlStyleCreated)
                {
                    return ((TableStyle)base.ControlStyle).GridLines;
                }
                return GridLines.None;
            }
            // Assigning creates the style through ControlStyle if it is not there yet, after which
            // the getter returns the stored value.
            set 
            {
                ((TableStyle)base.ControlStyle).GridLines = value;
            }
		}
		#endregion


		#region BorderCollapse
		/// <summary>Gets or sets a value indicating whether cell and row borders are separated or collapsed into a single border.</summary>
		[Bindable(true)]
		[DefaultValue(BorderCollapse.Collapse)]
		[Category("Appearance")]
		[Description("Specifies whether the row and cell borders of the grid control are joined togather or detached as in standard HTML.")]
		public virtual BorderCollapse BorderCollapse 
		{
            // A missing ViewState entry reads as Separate; only the other values are ever held in
            // the bag.
            get 
            {
                object value = ViewState["BorderCollapse"];
                return (value == null) ? BorderCollapse.Separate : (BorderCollapse)value;
            }
            set 
            {
                // Separate is written as null so the default is not carried in view state. For
                // example, setting Collapse stores it and the getter returns Collapse; setting
                // Separate afterwards clears the entry and the getter falls back to Separate.
                if (value != BorderCollapse.Separate)
                {
                    ViewState["BorderCollapse"] = value;
                }
                else
                {
                    ViewState["BorderCollapse"] = null;
                }
            }
		}
		#endregion


		#region public GridGroupingControl.BackImageUrl
		/// <summary>Gets or sets the background image for the grid.</summary>
		[Bindable(true)]
		[DefaultValue("")]
		[Editor(typeof (System.Web.UI.Design.ImageUrlEditor), typeof (System.Drawing.Design.UITypeEditor)), Category("Appearance"), Description("Gets or sets the URL of an image to display in the background of the control.")]
		public virtual string BackImageUrl
		{ 
			// Until the table style exists this reports String.Empty and does not create the style
			// just to answer a read.
			get
			{
				if (ControlStyleCreated) 
				{
					return ((TableStyle)ControlStyle).BackImageUrl;
				}
				else
				{
					return String.Empty;
				}
            }
			// Assigning goes through ControlStyle and so creates the TableStyle on first use.
			set
			{
				((TableStyle)ControlStyle).BackImageUrl = value;
			}
		}
		#endregion


        #region Engine Property
        ///<summary>
        ///Gets the engine that is bound to this grouping control. 
        ///All other grouping properties are defaulted from the engine
        ///</summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        [XmlIgnore]
        public GridEngine Engine
        {
            get
            {
                // The engine is created once, on first read, and cached in the field. Every
                // forwarding property in this class reaches it through this getter, so reading any
                // of them can trigger the creation.
                if (engine == null)
                {
                    // The event args are handed to OnCreateEngine before anything else, so a
                    // handler can supply the engine through args.GridEngine; whatever the args
                    // hold afterwards becomes the engine.
                    CreateEngineEventArgs args = new CreateEngineEventArgs();
                    OnCreateEngine(args);
                    // Assigning the field before the following calls means any read of Engine made
                    // during them returns this instance instead of starting a second creation.
                    engine = args.GridEngine;
                    // Initialisation, binding to this control and attaching an UpdateHelper to the
                    // root table's current record manager run in this order on the instance just
                    // stored. Only the root table gets its helper here; CurrentTable adds helpers
                    // for other tables later.
                    InitEngine(engine);
                    engine.SetParentControl(this);
                    engine.Table.CurrentRecordManager.UpdateHelper = new UpdateHelper(this);
                }
                return engine;
            }
            set
            {
                // The setter never replaces the field. It reads Engine, which creates one first if
                // none exists, and passes value to that instance's InitializeFrom.
                Engine.InitializeFrom(value);
            }
        }
        #endregion

        #region Color
        /// <summary>
        /// The colour overrides keep the base WebControl storage and only add an engine call when
        /// the value really changes.
        /// </summary>
        public override Color ForeColor
        {
            get
            {
                return base.ForeColor;
            }
            set
            {
                // SetParentControl runs only on an actual change and passes this control to the
                // engine again, as happens at creation. Because the call reads Engine, setting a
                // new colour before anything else has touched the engine creates it.
                if (value != base.ForeColor)
                {
                    base.ForeColor = value;
                    Engine.SetParentControl(this);
                }
            }
        }
        public override Color BackColor
        {
            get
            {
                return base.BackColor;
            }
            set
            {
                // Same rule as ForeColor: an unchanged colour leaves the engine alone, and a
                // changed one is stored in the base first and then this control is handed to the
                // engine.
                if (value != base.BackColor)
                {
                    base.BackColor = value;

                    Engine.SetParentControl(this);
                }
            }
        }
        public override string CssClass
        {
            get
            {
                // While UseAutoFormat is on, the getter ignores whatever the base holds and
                // returns the BaseCssClass of the current auto-format setting.
                if (UseAutoFormat)
                {
                //This is done to assist the user to set the correct AutoFormat setting as the CSSClass
                    GridAutoFormatSettingBase setting = OwnAutoFormatImpl.GetCurrentAutoFormat();
                    return setting.BaseCssClass;
                }
                return base.CssClass;
            }
            set
            {
                // With UseAutoFormat on, the assigned value is discarded and the auto-format's
                // BaseCssClass is stored instead, so assigning any class leaves base.CssClass
                // equal to that BaseCssClass. With it off, the value is stored as given.
                if (UseAutoFormat)
                {
                    GridAutoFormatSettingBase setting = OwnAutoFormatImpl.GetCurrentAutoFormat();
                    base.CssClass = setting.BaseCssClass;
                }
                else
                {
                    base.CssClass = value;
                }
            }

        }
        #endregion

        #region TABLE
        /// <summary>
        /// Read-only access to the engine's root table, hidden from the property grid and from
        /// designer serialization; reading it creates the engine if needed.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [EditorBrowsable]
        [Browsable(false)]

        public GridTable Table
        {
            get
            {
                return Engine.Table;
            }
        }
        /// <summary>
        /// Finds the innermost table whose current element is a record, a caption or a group,
        /// starting from the root table's current element and following nested tables downward.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        internal GridTable CurrentTable
        {
            get
            {
                Element currentElement = Engine.Table.CurrentElement;

                // Any element that fails all three tests is cast to NestedTable, so it must be one
                // or the cast throws. Each step moves to the CurrentElement of the ParentTable
                // reached from that nested table's ChildTable, and a null current element ends the
                // walk.
                while (currentElement != null && !currentElement.IsRecord() && !currentElement.IsCaption() && !(currentElement is GridGroup))
                    currentElement = ((Element)((NestedTable)currentElement).ChildTable).ParentTable.CurrentElement;

                // A null result sends back the root Engine.Table even if the walk had already gone
                // down several levels. For example, if the root's current element is a nested
                // table whose child has nothing current, the root table is returned; otherwise the
                // table owning the found element is returned.
                GridTable table = (currentElement != null) ? (GridTable)currentElement.ParentTable : Engine.Table;

                // Tables reached through nesting may have no UpdateHelper, because the Engine
                // getter only attaches one to the root table's record manager. It is added on
                // demand here, so the returned table always has one set.
                if (table.CurrentRecordManager.UpdateHelper == null)
                    table.CurrentRecordManager.UpdateHelper = new UpdateHelper(this);

                return table;
            }
        }
        #endregion

        #region TableDescriptor Property

        /// <summary>
        /// Maintains the table schema information of the root table in the datasource.
        /// </summary>      
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]        
        [Description("Maintains the table schema information of the root table in the datasource.")]
        [NotifyParentProperty(true)]
        [Browsable(true)]
        [PersistenceMode(PersistenceMode.InnerProperty)]
        [Category("TableDescriptors")]  
        public GridTableDescriptor TableDescriptor
        {
            get
            {
                // Forwards to the engine's descriptor; there is no setter, so schema changes are
                // made on the returned object.
                return Engine.TableDescriptor;
            }        
        }

        /// <summary>
        ///  Determines whether the TableDescriptor property should be saved in ViewState.
        /// </summary>
        /// <returns>true if the TableDescriptor property has been changed from its default value, otherwise , false.</returns>
        public bool ShouldSerializeTableDescriptor()
        {
            // Reports the descriptor's own modified flag. ResetTableDescriptor below uses it, and
            // the ShouldSerialize/Reset naming pattern lets component model property descriptors
            // find this pair.
            return TableDescriptor.GetModified();
        }

        /// <summary>
        /// Rebinds the table schema information to their default values and rebinds the records in the DataSource.
        /// </summary>
        public void ResetTableDescriptor()
        {
            // An unmodified descriptor is left alone. Otherwise the descriptor is reset first and
            // Engine.ResetTable is called only after that, so the table reset sees the restored
            // schema.
            if(ShouldSerializeTableDescriptor())
            {
                TableDescriptor.ResetTableDescriptor();
                Engine.ResetTable();
            }
        }
        #endregion TableDescriptor Property


        #region Styles
        [PersistenceMode(PersistenceMode.InnerProperty)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Category("Look and Feel")]
        [Description("Contains the appearance settings for different portions of the control.")]
        public GridTableCellAppearance Appearance
        {
            get
            {
                // Returns the engine's appearance object; there is no setter, so edits apply to
                // that shared instance.
                return Engine.Appearance;
            }

        }

        #region ChildGroupOptions
        /// <summary>
        /// Specifies the look and feel of the child groups.
        /// </summary>      
        [PersistenceMode(PersistenceMode.InnerProperty)]        
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Category("Look and Feel")]
        [Browsable(true)]
        [Description("Specifies the look and feel of the child groups.")] 
        public GridGroupOptionsStyleInfo ChildGroupOptions
        {
            get
            {
                return Engine.ChildGroupOptions;
            }
            set
            {
                // The setter copies value's settings into the engine's existing options object
                // through CopyFrom rather than swapping the object, so references obtained earlier
                // still point at the live options.
                ChildGroupOptions.CopyFrom(value);
            }
        }
        #endregion


        #region TableOptions
        /// <summary>
        /// Specifies table-wide properties like width of indent column, etc.
        /// </summary>      
        [PersistenceMode(PersistenceMode.InnerProperty)]        
        [Category("Look and Feel")]
        [Browsable(true)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Description("Specifies table-wide properties like width of indent column, etc.")] 
        public GridTableOptionsStyleInfo TableOptions
        {
            get
            {
                return Engine.TableOptions;
            }
            set
            {
                // Same copy-into-existing pattern as ChildGroupOptions: the engine keeps its own
                // TableOptions instance and only its settings change.
                this.TableOptions.CopyFrom(value);
            }
        }
        #endregion

        #region TopLevelGroupOptions
        /// <summary>
        /// Specifies the look and feel of the top-most group.
        /// </summary>      
        [PersistenceMode(PersistenceMode.InnerProperty)]        
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Browsable(true)]
        [Category("Look and Feel")]
        [Description("Specifies the look and feel of the top-most group.")] 
        public GridGroupOptionsStyleInfo TopLevelGroupOptions
        {
            get
            {
                return Engine.TopLevelGroupOptions;
            }
            set
            {
                // Copies into the engine's existing top-level group options instead of replacing
                // them, so the object identity stays the same.
                TopLevelGroupOptions.CopyFrom(value);
            }
        }
        #endregion


        #region NestedTableGroupOptions
        /// <summary>
        /// Specifies the look and feel of the nested tables.
        /// </summary>      
        [PersistenceMode(PersistenceMode.InnerProperty)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Browsable(true)]
        [Category("Look and Feel")]
        [Description("Specifies the look and feel of the nested tables.")] 
        public GridGroupOptionsStyleInfo NestedTableGroupOptions
        {
            get
            {
                return Engine.NestedTableGroupOptions;
            }
            set
            {
                // Copies into the engine's existing nested-table group options; earlier references
                // remain valid after a set.
                NestedTableGroupOptions.CopyFrom(value);
            }
        }
        #endregion

        #region BaseStyle Property
        /// <summary>
        /// The collection of base styles used in this grid.
        /// </summary>      
        [RefreshProperties(RefreshProperties.Repaint)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Description("The collection of base styles used in this grid.")]
        [PersistenceMode(PersistenceMode.InnerProperty)]
        [Browsable(true)]
        [Category("Look and Feel")]        
        public GridTableBaseStyleCollection BaseStyles
        {
            get
            {
                // Returns the engine's collection; there is no setter, so styles are added or
                // changed on the returned collection.
                return Engine.BaseStyles;
            }
        }

        /// <summary>
        /// Determines whether the BaseStyles property should be saved in ViewState.
        /// </summary>
        /// <returns>true if the BaseStyles property has been changed from its default value, otherwise , false.</returns>
        public bool ShouldSerializeBaseStyles()
        {
            // The decision is left to the engine, which owns the collection.
            return Engine.ShouldSerializeBaseStyles();
        }

        /// <summary>
        /// Removes any styles set in the BaseStyles property.
        /// </summary>
        public void ResetBaseStyles()
        {
            // Forwards to the engine, so the reset acts on the same collection that BaseStyles
            // returns.
            Engine.ResetBaseStyles();
        }
        #endregion
        #endregion

        #region AllowResetTableDescriptorWhenDataSourceSetNull

        /// <summary>
        /// Determines if the engines should reset the tableDescriptor and Relations information if its dataSource is null.
        /// </summary>      
        [Category("Data")]
        [DefaultValue(true)]
        [Description("This property specifies if the engine should reset the TableDescriptor and Relations when you set the Engine.DataSource = null. ")]
        public bool AllowResetTableDescriptorWhenDataSourceSetNull
        {
            get
            {
                // The value lives on the engine, not in this control's ViewState, and reading it
                // creates the engine if needed.
                return Engine.AllowResetTableDescriptorWhenDataSourceSetNull;
            }
            set
            {
                Engine.AllowResetTableDescriptorWhenDataSourceSetNull = value;
            }
        }


        #endregion // AllowResetTableDescriptorWhenDataSourceSetNull

        #region UseLazyUniformChildListRelation
        /// <summary>
        /// This property indicates whether the engine should access and enumerate child collections only when the user expands a record.
        /// </summary>
        [Category("Optimization")]
        [Description("Specifies whether the engine should access and enumerate child collections only once the user expands a record.")]
        public bool UseLazyUniformChildListRelation
        {
            get
            {
                // Stored on the engine; reading or writing it creates the engine if it does not
                // exist yet.
                return Engine.UseLazyUniformChildListRelation;
            }
            set
            {
                Engine.UseLazyUniformChildListRelation = value;
            }
        }

        /// <summary>
        /// Determines whether the UseLazyUniformChildListRelation property should be saved in ViewState.
        /// </summary>
        /// <returns>true if the UseLazyUniformChildListRelation property has been changed from its default value, otherwise , false.</returns>
        public bool ShouldSerializeUseLazyUniformChildListRelation()
        {
            // Delegated to the engine, which holds the value.
            return Engine.ShouldSerializeUseLazyUniformChildListRelation();
        }

        /// <summary>
        /// Removes any attributes set in the UseLazyUniformChildListRelation property.
        /// </summary>
        public void ResetUseLazyUniformChildListRelation()
        {
            // Forwards to the engine's reset for the same setting.
            Engine.ResetUseLazyUniformChildListRelation();
        }
        #endregion

        #region CallbackWeb DataSource - required for VB Samples.

        /// <summary>
        /// Gets or sets the name of the list of data that the grid binds to. 
        /// </summary>       
        [DefaultValue("")]
        [Category("Data")]
        [Bindable(false)]
        [RefreshProperties(RefreshProperties.All)]
        [Description("Indicates a sub-list of the DataSource to show in the Grid.")]        
        public override string DataMember
        {
            get
            {
                // A null engine DataMember is reported as string.Empty, so this getter never
                // returns null.
                if (Engine.DataMember != null)
                {
                    return Engine.DataMember;
                }
                return string.Empty;
            }
            set
            {
                // Assigned straight through to the engine, null included; only the getter maps
                // null to empty.
                Engine.DataMember = value;
            }
        }


        /// <summary>
        /// This property handles whether it is changed from a Datasource to NULL and to not
        /// </summary>
        public override string DataSourceID
        {
            get
            {
                return base.DataSourceID;
            }
            // m_bRequiresBindToNull is raised only on a change from a non-empty ID to null or
            // empty. For example, "Src" to "" sets it, while "" to null or "A" to "B" does not.
            set
            {
                // If the assigned value is empty, the current view needs to be unbound.     
                if (string.IsNullOrEmpty(value) && !string.IsNullOrEmpty(base.DataSourceID))
                {
                    //A change from bound to unbound has occured , hence need to 
                    //implmeent DataBind on Null
                    m_bRequiresBindToNull = true;
                }

                // The base property is written only when the value differs, so reassigning the
                // same ID does not go through the base setter again.
                if (base.DataSourceID != value)
                {
                    base.DataSourceID = value;
                }
            }
        }

        /// <summary>
        /// Indicates the source of data for the grid.
        /// </summary>      
        [Category("Data")]
        [Bindable(true)]
        [DefaultValue(null)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Description("Indicates the source of data for the grid.")]
        public object DataSource
        {
            get
            {
                // Reads the engine's data source, creating the engine if needed.
                return Engine.DataSource;
            }
            set
            {
                // The new source goes to the engine first, and EnableOneTimePopulate is called on
                // the engine's TableDescriptor only afterwards, once the source is in place.
                Engine.DataSource = value;
                TableDescriptor.EnableOneTimePopulate();
            }
        }

        /// <summary>
        /// Specifies storage-type for DataSource(e.g. ViewState,Session,None). Default is None.
        /// </summary>
        [DefaultValue(Common.DataSourceCachingMode.None)]
        [Category("Data")]
        [Description("Specifies storage-type for DataSource(e.g. ViewState,Session,None). Default is None.")]
        public Common.DataSourceCachingMode DataSourceCachingMode
        {
            get
            {
                // A missing entry reads as None. Unlike the colour properties, the setter stores
                // every assigned value, None included, so after any assignment an entry exists.
                if (ViewState["DataSourceCachingMode "] != null)
                    return (Common.DataSourceCachingMode)ViewState["DataSourceCachingMode "];
                else
                    return Common.DataSourceCachingMode.None;
            }
            set
            {
                ViewState["DataSourceCachingMode "] = value;
            }
        }
        #endregion

        #region EnableViewState For Look And Feel And Schema
        /// <summary>
        /// Specifies if state regarding look and feel should be saved in view state.
        /// </summary>
        [Category("Data")]
        [Description("Specifies if state regarding look and feel should be saved in view state.")]
        [DefaultValue(true)]
        public bool EnableViewStateForLookAndFeel
        {
            get
            {
                // A missing entry and a stored true both read as true; the key is present only
                // while the switch is off.
                return ViewState["EVSFLF"] == null || (bool)ViewState["EVSFLF"];
            }
            set
            {
                // Only false is stored, and true removes the key, so the default costs nothing in
                // view state. For example, setting false and then true leaves no entry and the
                // getter returns true.
                if (!value)
                    ViewState["EVSFLF"] = value;
                else
                    ViewState.Remove("EVSFLF");
            }
        }

        /// <summary>
        /// Specifies if state regarding look and feel should be saved in view state.
        /// </summary>
        [Category("Data")]
        [Description("Specifies if state regarding look and feel should be saved in view state.")]
        [DefaultValue(true)]
        public bool EnableViewStateForSchema
        {
            get
            {
                // Same scheme as the look-and-feel switch, under its own key: absent or true reads
                // as true.
                return ViewState["EVSFS"] == null || (bool)ViewState["EVSFS"];
            }
            set
            {
                // Only false is kept; true removes the key so the default is not carried in view
                // state.
                if (!value)
                    ViewState["EVSFS"] = value;
                else
                    ViewState.Remove("EVSFS");
            }
        }

        #endregion

        #region RTL

        /// <summary>
        /// Specifies if RTL is to be enabled or not.
        /// </summary>
        [Category("Behavior")]
        [Description("Enables RTL for Grid.")]
        [DefaultValue(false)]
        public bool EnableRTL
        {
            get
            {
                // A missing entry reads as false, the default.
                object val = ViewState["EnableRTL"];
                return (val == null) ? false : (bool)val;
            }
            set
            {
                // Only true is stored; false is written as null and read back as false.
                if (value)
                    ViewState["EnableRTL"] = value;
                else
                    ViewState["EnableRTL"] = null;
            }
        }
        #endregion

        #region ShowHeaderGroupingIndicators

        /// <summary>
        /// Specifies whether column/headers are to be displayed within button cells or not.
        /// </summary>
        [Category("Appearance")]
        [Description("Specifies a value indicating whether grouping buttons are displayed within column headers.")]
        [DefaultValue(false)]
        public bool ShowHeaderGroupingIndicators
        {
            get
            {
                // Held in the lazily created Options object rather than in ViewState; reading or
                // writing it creates Options if needed.
                return Options.ShowHeaderGroupingIndicators;
            }
            set
            {
                Options.ShowHeaderGroupingIndicators = value;
            }
        }
        #endregion


        #region Button Looks

        #region BarButtonBorderColor
        /// <summary>Gets or sets the border color of buttons displayed within Bars.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDark")]
        [Description("Specifies the border color of buttons displayed within Bars.")]
        public Color BarButtonBorderColor
        {
            get
            {
                // A missing entry reads as SystemColors.ControlDark, the same colour the setter
                // declines to store.
                object val = ViewState["BarButtonBorderColor"];
                return (val == null) ? SystemColors.ControlDark : (Color)val;
            }
            set
            {
                // The entry is cleared only when the value is the known colour ControlDark itself.
                // A colour with the same ARGB built from numbers, e.g.
                // Color.FromArgb(SystemColors.ControlDark.ToArgb()), is not a known colour and is
                // stored. Color.Empty is also stored and is then read back as Empty, not as the
                // default.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDark)
                    ViewState["BarButtonBorderColor"] = value;
                else
                    ViewState["BarButtonBorderColor"] = null;
            }
        }
        #endregion

        #region BarButtonHotTrackBackColor
        /// <summary>Specifies the background color of hot-tracked buttons in a Bar.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDark")]
        [Description("Specifies the background color of hot-tracked buttons in a Bar.")]
        public Color BarButtonHotTrackBackColor
        {
            get
            {
                object val = ViewState["BarButtonHotTrackBackColor"];
                // A missing entry reads as ControlDark, matching the colour the setter leaves
                // unstored.
                return (val == null) ? SystemColors.ControlDark : (Color)val;
            }
            set
            {
                // Same rule as BarButtonBorderColor: only the known colour ControlDark clears the
                // entry, and any other value, including an equal ARGB colour that is not a known
                // colour, is stored.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDark)
                    ViewState["BarButtonHotTrackBackColor"] = value;
                else
                    ViewState["BarButtonHotTrackBackColor"] = null;
            }
        }
        #endregion

        #region BarButtonHotTrackBorderColor
        /// <summary>Specifies the border color of hot-tracked buttons in a Bar.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDarkDark")]
        [Description("Specifies the border color of hot-tracked buttons in a Bar.")]
        public Color BarButtonHotTrackBorderColor
        {
            get
            {
                object val = ViewState["BarButtonHotTrackBorderColor"];
                // The default here is ControlDarkDark, not ControlDark, and the setter's check
                // below uses the same colour.
                return (val == null) ? SystemColors.ControlDarkDark : (Color)val;
            }
            set
            {
                // Only the known colour ControlDarkDark clears the entry; passing ControlDark
                // stores it, since it differs from this property's default.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDarkDark)
                    ViewState["BarButtonHotTrackBorderColor"] = value;
                else
                    ViewState["BarButtonHotTrackBorderColor"] = null;
            }
        }
        #endregion

        #region RowButtonBorderColor
        /// <summary>Specifies the border color of row header buttons.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDark")]
        [Description("Specifies the border color of row header buttons.")]
        public Color RowButtonBorderColor
        {
            get
            {
                object val = ViewState["RowButtonBorderColor"];
                // A missing entry reads as ControlDark.
                return (val == null) ? SystemColors.ControlDark : (Color)val;
            }
            set
            {
                // Clears the entry only for the known colour ControlDark; every other value,
                // Color.Empty included, is kept and returned as is.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDark)
                    ViewState["RowButtonBorderColor"] = value;
                else
                    ViewState["RowButtonBorderColor"] = null;
            }
        }
        #endregion

        #region RowButtonHotTrackBackColor
        /// <summary>Specifies the background color of hot-tracked row header cells.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDark")]
        [Description("Specifies the background color of hot-tracked row header cells.")]
        public Color RowButtonHotTrackBackColor
        {
            get
            {
                object val = ViewState["RowButtonHotTrackBackColor"];
                // A missing entry reads as ControlDark.
                return (val == null) ? SystemColors.ControlDark : (Color)val;
            }
            set
            {
                // The default ControlDark is written as null so it is not carried in view state;
                // other colours are stored.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDark)
                    ViewState["RowButtonHotTrackBackColor"] = value;
                else
                    ViewState["RowButtonHotTrackBackColor"] = null;
            }
        }
        #endregion

        #region RowButtonHotTrackBorderColor
        /// <summary>Specifies the border color of the hot-tracked row header cells.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDarkDark")]
        [Description("Specifies the border color of the hot-tracked row header cells.")]
        public Color RowButtonHotTrackBorderColor
        {
            get
            {
                object val = ViewState["RowButtonHotTrackBorderColor"];
                // A missing entry reads as ControlDarkDark.
                return (val == null) ? SystemColors.ControlDarkDark : (Color)val;
            }
            set
            {
                // Only the known colour ControlDarkDark clears the entry, matching the getter's
                // fallback.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDarkDark)
                    ViewState["RowButtonHotTrackBorderColor"] = value;
                else
                    ViewState["RowButtonHotTrackBorderColor"] = null;
            }
        }
        #endregion

        #region DraggingHeaderBackColor
        /// <summary>Specifies the background color of a column header that's dragged with the mouse.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDark")]
        [Description("Specifies the background color of the column header being dragged by the end user.")]
        public Color DraggingHeaderBackColor
        {
            get
            {
                object val = ViewState["DraggingHeaderBackColor"];
                // A missing entry reads as ControlDark.
                return (val == null) ? SystemColors.ControlDark : (Color)val;
            }
            set
            {
                // Known colour ControlDark clears the entry; anything else is stored and read back
                // unchanged.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDark)
                    ViewState["DraggingHeaderBackColor"] = value;
                else
                    ViewState["DraggingHeaderBackColor"] = null;
            }
        }
        #endregion

        #region DraggingHeaderBorderColor
        /// <summary>Specifies the border color of the column header being dragged.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDarkDark")]
        [Description("Specifies the border color of the column header being dragged.")]
        public Color DraggingHeaderBorderColor
        {
            get
            {
                object val = ViewState["DraggingHeaderBorderColor"];
                // A missing entry reads as ControlDarkDark.
                return (val == null) ? SystemColors.ControlDarkDark : (Color)val;
            }
            set
            {
                // Clears the entry only for the known colour ControlDarkDark, the same value the
                // getter falls back to.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDarkDark)
                    ViewState["DraggingHeaderBorderColor"] = value;
                else
                    ViewState["DraggingHeaderBorderColor"] = null;
            }
        }
        #endregion

        #region ExpandButtonBackColor
        /// <summary>Specifies the background color of expand Buttons.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "Control")]
        [Description("Specifies the background color of expand Buttons.")]
        public Color ExpandButtonBackColor
        {
            get
            {
                object val = ViewState["ExpandButtonBackColor"];
                // This property's default is SystemColors.Control, the lighter system colour,
                // rather than ControlDark.
                return (val == null) ? SystemColors.Control : (Color)val;
            }
            set
            {
                // Only the known colour Control clears the entry, so assigning ControlDark here is
                // stored as a non-default value.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.Control)
                    ViewState["ExpandButtonBackColor"] = value;
                else
                    ViewState["ExpandButtonBackColor"] = null;
            }
        }

        #endregion

        #region ExpandButtonBorderColor

        /// <summary>Specifies the border color of the expand buttons.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDark")]
        [Description("Specifies the border color of the expand buttons.")]
        public Color ExpandButtonBorderColor
        {
            get
            {
                object val = ViewState["ExpandButtonBorderColor"];
                // A missing entry reads as ControlDark.
                return (val == null) ? SystemColors.ControlDark : (Color)val;
            }
            set
            {
                // Known colour ControlDark is written as null; other values are kept.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDark)
                    ViewState["ExpandButtonBorderColor"] = value;
                else
                    ViewState["ExpandButtonBorderColor"] = null;
            }
        }
        #endregion

        #region ExpandButtonHotTrackBackColor
        /// <summary>Specifies the background color of the hot-tracked expand buttons.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDark")]
        [Description("Specifies the background color of the hot-tracked expand buttons.")]
        public Color ExpandButtonHotTrackBackColor
        {
            get
            {
                object val = ViewState["ExpandButtonHotTrackBackColor"];
                // A missing entry reads as ControlDark.
                return (val == null) ? SystemColors.ControlDark : (Color)val;
            }
            set
            {
                // Only the known colour ControlDark clears the entry, keeping the getter's
                // fallback and the stored value in step.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDark)
                    ViewState["ExpandButtonHotTrackBackColor"] = value;
                else
                    ViewState["ExpandButtonHotTrackBackColor"] = null;
            }
        }
        #endregion

        #region ExpandButtonHotTrackBorderColor
        /// <summary>Specifies the border color of the hot-tracked expand buttons.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDarkDark")]
        [Description("Specifies the border color of the hot-tracked expand buttons.")]
        public Color ExpandButtonHotTrackBorderColor
        {
            get
            {
                object val = ViewState["ExpandButtonHotTrackBorderColor"];
                // A missing entry reads as ControlDarkDark.
                return (val == null) ? SystemColors.ControlDarkDark : (Color)val;
            }
            set
            {
                // Known colour ControlDarkDark clears the entry; any other colour is stored.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDarkDark)
                    ViewState["ExpandButtonHotTrackBorderColor"] = value;
                else
                    ViewState["ExpandButtonHotTrackBorderColor"] = null;
            }
        }
        #endregion

        #region FocusedBorderStyle
        /// <summary>Specifies the style of the focused row border in the grid.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(BorderStyle.Dashed)]
        [Description("Specifies the style of the focused row border in the grid.")]
        public BorderStyle FocusedBorderStyle
        {
            get
            {
                object val = ViewState["FocusedBorderStyle"];
                // A missing entry reads as BorderStyle.Dashed.
                return (val == null) ? BorderStyle.Dashed : (BorderStyle)val;
            }
            set
            {
                // Being an enum, the check is a plain comparison: Dashed is written as null and
                // every other style, NotSet included, is stored.
                if (value != BorderStyle.Dashed)
                    ViewState["FocusedBorderStyle"] = value;
                else
                    ViewState["FocusedBorderStyle"] = null;
            }
        }
        #endregion

        #region FocusedBorderColor
        /// <summary>Specifies the color of the focused row border in the grid.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "Highlight")]
        [Description("Specifies the color of the focused row border in the grid.")]
        public Color FocusedBorderColor
        {
            get
            {
                object val = ViewState["FocusedBorderColor"];
                // A missing entry reads as SystemColors.Highlight.
                return (val == null) ? SystemColors.Highlight : (Color)val;
            }
            set
            {
                // Only the known colour Highlight clears the entry; a numerically equal colour
                // that is not a known colour is still stored.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.Highlight)
                    ViewState["FocusedBorderColor"] = value;
                else
                    ViewState["FocusedBorderColor"] = null;
            }
        }
        #endregion

        #region HeaderHotTrackBorderColor

        /// <summary>Specifies the border color of the hot-tracked headers.</summary>
        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue(typeof(Color), "ControlDarkDark")]
        [Description("Specifies the border color of the hot-tracked headers.")]
        public Color HeaderHotTrackBorderColor
        {
            get
            {
                object val = ViewState["HeaderHotTrackBorderColor"];
                // A missing entry reads as ControlDarkDark.
                return (val == null) ? SystemColors.ControlDarkDark : (Color)val;
            }
            set
            {
                // Clears the entry only for the known colour ControlDarkDark, the same value the
                // getter supplies when nothing is stored.
                if (!value.IsKnownColor || value.ToKnownColor() != KnownColor.ControlDarkDark)
                    ViewState["HeaderHotTrackBorderColor"] = value;
                else
                    ViewState["HeaderHotTrackBorderColor"] = null;
            }
        }
        #endregion

        #region HotTrackButtons

        /// <summary>Enables hover effect for button bars.</summary>
        [DefaultValue(true)]
        [Description("Enables hover effect for button bars.")]
        public bool HotTrackButtons
        {
            get
            {
                object val = ViewState["HotTrackButtons"];
                // A missing entry reads as true; otherwise the stored value is read from the bag
                // again and returned.
                return (val == null) ? true : (bool)ViewState["HotTrackButtons"];
            }
            set
            {
                // Only false is stored, and true is written as null, so turning hot tracking back
                // on removes the entry and the default applies.
                if (!value)
                    ViewState["HotTrackButtons"] = value;
                else
                    ViewState["HotTrackButtons"] = null;
            }
        }
        #endregion

        #endregion

        /// <summary>
        /// Backing object for option flags such as ShowHeaderGroupingIndicators.
        /// </summary>
        internal Options Options 
        { 
            get 
            { 
                // Created on first access with this control passed in, then cached in the field,
                // so later reads share the same instance.
                if(options == null)
                    options = new Options(this); 
                return options; 
            } 
        }

    }
	#endregion GridGroupingControl
}
