/*
 * Persists the grid's state across postbacks and writes its outer markup. SaveViewState packs five
 * slots: base state, look-and-feel XML, engine schema XML, options state and row states.
 * LoadViewState reads the slots back in that order. Before that it restores the source list set
 * and data source from view state or session, as chosen by DataSourceCachingMode. It then applies
 * the XML, rebinds when needed, and restores expanded and selected states. Hidden fields written
 * by CreateHiddenControls carry DataSourceID, DataMember and resized column widths back to OnInit
 * and OnLoad. ValidateChangedText checks edited cell text, and SetPagingContainers reports row
 * totals to pagers.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Security.Permissions;
using System.Text.RegularExpressions;
using System.Web;
using System.Web.Caching;
using System.Web.Configuration;
using System.Web.Hosting;
using System.Web.UI;
using System.Web.UI.Design;
using System.Web.UI.WebControls;
using System.Xml;
using System.Xml.Serialization;
using Syncfusion.Grouping;
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Styles;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Common;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
using Syncfusion.Web.UI.WebControls.Shared;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Serialization;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Serialization.Design;
using System.Web.UI.WebControls.WebParts;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Serialization.Descriptors;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Windows.Forms.Controller.Serialization;
using Syncfusion.Global;
using System.ComponentModel.Design.Serialization;
using Syncfusion.Windows.Forms;
using System.Xml.Schema;
using Syncfusion.Web.UI.WebControls.Shared.Common.Serializers;
using Syncfusion.Styles.Serializers;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    public partial class GridGroupingControl :
        CallbackDataBoundControl,
        IAutoFormat,
        IPagingContainer,
        IPageableItemContainer,
        IImagePropertiesOwner,
        IPropertiesCollectionOwner,
        IOptionsOwner,
        IPostBackEventHandler,
        ICustomTypeDescriptor,
        ITableEventsTarget,
        IScriptProviderService
    {        
        /// <summary>
        /// Loads the viewstate information.
        /// </summary>
        /// <param name="savedState">The saved state.</param>

        protected override void LoadViewState(object savedState)
        {
            // The custom slot layout is read only while LoadingViewState is set; otherwise the
            // saved object is handed to the base class unchanged.
            if (!LoadingViewState)
            {
                base.LoadViewState(savedState);
                return;
            }

            // The engine must exist before source list entries, a data source or a schema are
            // applied to it below.
            EnsureEngineInit();

            // Any shape other than the array from SaveViewState is ignored completely, and
            // m_bIsInitializing then keeps its current value.
            if (savedState != null && savedState is object[])
            {
                object[] states = (object[])savedState;

                // Slot 0 holds the base view state, so it is loaded first; the ViewState keys read
                // by LoadSourceListSet and LoadDataSource only become readable after this.
                base.LoadViewState(states[0]);

                // Load SourceListSet
                LoadSourceListSet();

                // Load Datasource from ViewState if available
                LoadDataSource();

                // load the grid's settings
                if (states[1] != null)
                {
                    string s = states[1] as string;
                    // The string "DummyValue" is treated as "nothing stored"; any other string is
                    // parsed as look-and-feel XML and applied to this control.
                    if (s != "DummyValue")
                    {
                        StringReader sReader = new StringReader(s);
                        GridGroupingLookAndFeel look = GridGroupingLookAndFeel.CreateFromXml(sReader);
                        look.ApplyTo(this);
                    }
                }

                if (states[2] != null)
                {
                    string s = states[2] as string;
                    if (s != "DummyValue")
                    {
                        StringReader sReader = new StringReader(s);
                        XmlTextReader xReader = new XmlTextReader(sReader);
                        // With no resolver, the reader does not fetch external resources that the
                        // XML refers to.
                        xReader.XmlResolver = null;
                        // The schema is applied after the look and feel, through InitializeFrom on
                        // the existing engine, so the engine instance itself is kept.
                        ApplyXmlSchema(xReader);
                    }
                }

                // The data is bound again when nothing is cached, because no cached copy exists to
                // use, or when the data source view reports that it can page.
                bool canPage = GetData().CanPage;

                if (DataSourceCachingMode == DataSourceCachingMode.None || canPage)
                {
                    // Binding happens before options and row states are loaded, so the restored
                    // expanded and collapsed states apply to the rebuilt rows.
                    DataBind();
                }

                // Load options state (i.e. expanded/collapsed Table Descriptors)
                if (states[3] != null)
                {
                    // Slot 3 is the three-element array built by SaveAllOptionsState;
                    // LoadAllOptionsState rejects any other length.
                    LoadAllOptionsState(states[3]);
                }

                // Load expanded/collapsed states of all rows

                if (states[4] != null)
                {
                    LoadRowStates(states[4]);
                }

                //Load Hidden Column states
                LoadHiddenColumnStates();

                // Initialization is marked finished only after every slot has been restored.
                m_bIsInitializing = false;
            }
        }

        /// <summary>
        /// Rebuilds the extra entries of Engine.SourceListSet from the two-column array written by
        /// SaveSourceListSet, where column 0 is the name and column 1 the list. Under
        /// DataSourceCachingMode.None the array stays empty and nothing is added.
        /// </summary>
        private void LoadSourceListSet()
        {
            object[,] srcListSet = new object[0, 0];

            switch (DataSourceCachingMode)
            {
                case DataSourceCachingMode.ViewState:
                    // The TableSource hashtable is restored together with the entries it belongs
                    // to.
                    SourceListSet.TableSource = (Hashtable)ViewState["SLTableSource"];
                    string serializedSourceListSet = ViewState["SourceListSet"] as string;

                    // The string is deserialized as DataSourceType.Other; the type that Serialize
                    // reported during saving is not stored.
                    srcListSet =
                        DataSourceSerializer.Deserialize(serializedSourceListSet,
                                                                       DataSourceType.Other) as object[,];
                    break;
                case DataSourceCachingMode.Session:
                    SourceListSet.TableSource = (Hashtable)Page.Session[ClientID + "SLTableSource"];
                    // A missing session entry falls back to an empty array, so the loop below adds
                    // nothing.
                    srcListSet = Page.Session[ClientID + "SourceListSet"] as object[,] ?? new object[0, 0];
                    break;
            }

            // Reinitialize the Source List Set
            for (int i = 0; i < srcListSet.GetLength(0); i++)
            {
                // SaveSourceListSet stores DataTables in place of DataViews, so a DataTable is
                // turned back into a view here. For example, ("Orders", table) becomes an entry
                // named "Orders" over table.DefaultView.
                if (srcListSet[i, 1] is DataTable)
                {
                    DataView dv = ((DataTable)srcListSet[i, 1]).DefaultView;
                    Engine.SourceListSet.Add(
                        new SourceListSetEntry(srcListSet[i, 0] as string, dv));
                }
                else
                {
                    // Other values are added through "as IList", which yields null for values that
                    // are not lists.
                    Engine.SourceListSet.Add(
                        new SourceListSetEntry(srcListSet[i, 0] as string,
                                               srcListSet[i, 1] as IList));
                }
            }
        }

        /// <summary>
        /// Reverses SaveDataSource by rebuilding DataSource from the cache chosen by
        /// DataSourceCachingMode.
        /// </summary>
        private void LoadDataSource()
        {
            switch (DataSourceCachingMode)
            {
                case DataSourceCachingMode.None:
                    return;
                case DataSourceCachingMode.ViewState:
                    string dataSource = ViewState["DataSource"] as string;
                    // The stored value is null when SaveDataSource found no data source;
                    // DataSource is then left unchanged.
                    if (dataSource != null)
                    {
                        // The DataSourceType saved next to the string tells the serializer which
                        // kind of object to rebuild.
                        object o = DataSourceSerializer.Deserialize(dataSource,
                                                                    (DataSourceType)
                                                                    ViewState["DataSourceType"]);
                        // A list result is also registered in the engine's SourceListSet, besides
                        // becoming the DataSource.
                        if (o is IList)
                        {
                            Engine.SourceListSet.Add(o as IList);
                        }

                        DataSource = o;
                    }
                    break;
                case DataSourceCachingMode.Session:
                    if (Page.Session[ClientID + "DataSource"] != null)
                    {
                        // Anonymous-type sources were put into the session as live objects rather
                        // than serialized strings, so they are assigned back directly in the else
                        // branch.
                        if (!Utils.CheckIfAnonymousType(Page.Session[ClientID + "DataSource"]))
                        {
                            string sessionDataSource = Page.Session[ClientID + "DataSource"] as string;
                            if (sessionDataSource != null)
                            {
                                object o = DataSourceSerializer.Deserialize(sessionDataSource,
                                                                            (DataSourceType)
                                                                            Page.Session[ClientID + "DataSourceType"]);
                                if (o is IList)
                                {
                                    Engine.SourceListSet.Add(o as IList);
                                }
                                DataSource = o;
                            }
                        }
                        else
                        {
                            DataSource = Page.Session[ClientID + "DataSource"];
                        }
                    }
                    break;
            }
        }

        /// <summary>
        /// Checks edited text against the cell's validation rules, then tries to apply it. It
        /// returns false and sets errorMessage on failure. Example: with Minimum 0 and Maximum 100,
        /// the text "150" parses to 150, exceeds the maximum, and errorMessage becomes
        /// validateInfo.ErrorMessage.
        /// </summary>
        internal bool ValidateChangedText(GridStyleInfo style, string sText, ref string errorMessage, GridColumnDescriptor gcd)
        {
            bool bIsValid = true;

            // The cast throws InvalidCastException when the style is not a GridTableCellStyleInfo;
            // the new style info wraps the given style and its identity.
            GridTableCellStyleInfo ginfo = new GridTableCellStyleInfo(
                new GridTableCellViewStyleInfoIdentity((GridTableCellStyleInfo)style, (GridTableCellStyleInfoIdentity)style.Identity));
            GridCellValidateValueInfo validateInfo = ginfo.ReadOnlyValidateValue;
            if (validateInfo != null)
            {
                // newVal stays NaN when the text is empty or cannot be parsed; the range checks
                // run only when GridUtil.IsNotValidNumber accepts both the bound and the value.
                double newVal = double.NaN;
                bool bNumberRequired = false;
                // Empty text never counts as a number, so a cell with NumberRequired rejects it.
                if (sText.Length > 0)
                    bNumberRequired = double.TryParse(sText, NumberStyles.Any, ginfo.GetCulture(true).NumberFormat, out newVal);
                if (validateInfo.NumberRequired && !bNumberRequired)
                {
                    errorMessage = sText + " is not a valid number.";
                    return false;
                }
                if (!GridUtil.IsNotValidNumber(validateInfo.Minimum) && !GridUtil.IsNotValidNumber(newVal))
                {
                    if (newVal < validateInfo.Minimum)
                        bIsValid = false;
                }
                // The maximum is checked only if the minimum passed; both failures report the same
                // validateInfo.ErrorMessage.
                if (bIsValid && !GridUtil.IsNotValidNumber(validateInfo.Maximum) && !GridUtil.IsNotValidNumber(newVal))
                {
                    if (newVal > validateInfo.Maximum)
                        bIsValid = false;
                }
                if (!bIsValid)
                {
                    errorMessage = validateInfo.ErrorMessage;
                    return false;
                }
            }

            // Exception catching is suspended only around ApplyFormattedText and resumed on both
            // paths, so the suspension never outlasts this call.
            ExceptionManager.SuspendCatchExceptions();
            try
            {
                ginfo.ApplyFormattedText(sText);
                ExceptionManager.ResumeCatchExceptions();
            }
            catch (Exception ex)
            {
                ExceptionManager.ResumeCatchExceptions();
                // If the exception manager does not report the exception as handled, it is
                // rethrown; otherwise it is turned into a false result.
                if (!ExceptionManager.RaiseExceptionCatched(this, ex))
                    throw ex;

                // When no cell value type is known, errorMessage keeps its previous value, but the
                // method still returns false.
                Type cellType = ginfo.CellValueType;
                if (cellType != null)
                    errorMessage = string.Format("{0} is not a valid value for {1}, it has to be of type {2}.", sText, gcd.HeaderText, cellType.Name);
                return false;
            }

            return true;
        }


        /// <summary>
        /// Apply the Look and Feel to the grouping grid from the XML file.
        /// </summary>
        /// <param name="xr">The XmlReader Instance.</param>
        public void ApplyXmlLookAndFeel(XmlReader xr)
        {
            // Builds a look-and-feel object from the XML and copies its settings onto this grid;
            // this is the same call LoadViewState makes for slot 1.
            GridGroupingLookAndFeel look =
                GridGroupingLookAndFeel.CreateFromXml(xr);
            look.ApplyTo(this);
        }

        /// <summary>
        /// Writes the grid's Look and Feel to the specified XML file.
        /// </summary>
        /// <param name="xw">The XmlWriter.</param>
        public void WriteXmlLookAndFeel(XmlWriter xw)
        {
            // Captures the grid's current settings into a new look-and-feel object and writes them
            // as XML; SaveViewState uses it to fill slot 1.
            GridGroupingLookAndFeel look = new GridGroupingLookAndFeel();
            look.InitializeFrom(this);
            look.WriteXml(xw);
        }

        /// <summary>
        /// Serializes the <see cref="Engine"/> to an XML representation.
        /// </summary>
        /// <remarks>
        /// Use this method to save the property customization performed at design time
        /// to an XML file, which can be read back.
        /// </remarks>
        /// <seealso cref="ApplyXmlSchema"/>
        public void WriteXmlSchema(XmlTextWriter xtw)
        {
            // The serializer is created once, on first use, and shared with ApplyXmlSchema.
            if (xmlSerializer == null)
            {
                // It is built from the engine's runtime type, so a derived engine type is
                // serialized with its own members.
                xmlSerializer = new System.Xml.Serialization.XmlSerializer(engine.GetType());
            }

            xmlSerializer.Serialize(xtw, Engine);
        }

        /// <summary>
        /// Reads an xml serialized instance of Grid's Engine.
        /// </summary>
        /// <param name="xr">The XML document</param>
        /// <remarks>        
        /// This method deserializes a Grid engine through XmlSerializer.
        /// To write an engine to xml you can use the WriteXmlSchema method.        
        /// </remarks>
        /// <seealso cref="WriteXmlSchema"/>
        public void ApplyXmlSchema(XmlReader xr)
        {
            if (xmlSerializer == null)
            {
                xmlSerializer = new System.Xml.Serialization.XmlSerializer(engine.GetType());
            }

            // "as GridEngine" gives null if the XML root is not a GridEngine; the result is copied
            // into the current engine with InitializeFrom rather than replacing it.
            GridEngine tmpEngine = xmlSerializer.Deserialize(xr) as GridEngine;
            engine.InitializeFrom(tmpEngine);
        }

        /// <summary>
        /// Saves any server control view-state changes that have occured since the time the page was postback to the server. 
        /// </summary>
        /// <returns></returns>

        public object SaveState()
        {
            // Public access to the state this control saves; it returns the five-slot array only
            // while SavingViewState is set.
            return SaveViewState();
        }

        protected override object SaveViewState()
        {
            // Mirrors the guard in LoadViewState, so both sides use the same format.
            if (!SavingViewState)
                return base.SaveViewState();

            // The data source and source list set are written into ViewState before
            // base.SaveViewState runs, so those keys end up inside slot 0.
            SaveDataSource();

            SaveSourceListSet();

            object[] states = new object[5];

            states[0] = base.SaveViewState();

            // When disabled, slot 1 stays null and LoadViewState skips it.
            if (EnableViewStateForLookAndFeel)
            {
                using (StringWriter sw = new StringWriter())
                {
                    // The XmlTextWriter is disposed before sw.ToString, so all buffered XML is
                    // flushed into the string.
                    using (XmlTextWriter xtw = new XmlTextWriter(sw))
                    {
                        WriteXmlLookAndFeel(xtw);
                    }

                    states[1] = sw.ToString();
                }
            }

            if (EnableViewStateForSchema)
            {
                using (StringWriter sw = new StringWriter())
                {
                    using (XmlTextWriter xtw = new XmlTextWriter(sw))
                    {
                        WriteXmlSchema(xtw);
                    }

                    states[2] = sw.ToString();
                }
            }
            // store the state of the OptionsCollection in our state
            states[3] = SaveAllOptionsState();

            // store the state of the rows (i.e. expanded/collapsed)
            states[4] = SaveRowStates();

            // Slot order is 0 base, 1 look and feel, 2 schema, 3 options, 4 rows; LoadViewState
            // reads the slots by these indexes.
            return states;
        }

        /// <summary>
        /// Caches the SourceListSet entries that do not belong to the main data source. These are
        /// the lists LoadSourceListSet adds back on postback.
        /// </summary>
        private void SaveSourceListSet()
        {
            ArrayList tableNames = new ArrayList();

            // Names of the main tables are excluded, because LoadDataSource restores those
            // separately. For a DataSet with tables "Orders" and "Customers", entries with those
            // names are skipped.
            if (DataSource is DataTable)
            {
                DataTable dt = DataSource as DataTable;
                tableNames.Add(dt.TableName);
            }
            else if (DataSource is DataSet)
            {
                DataSet ds = DataSource as DataSet;
                foreach (DataTable dataTable in ds.Tables)
                {
                    tableNames.Add(dataTable.TableName);
                }
            }
            else
            {
                // For any other kind of source, only the entry with an empty name is excluded.
                tableNames.Add(string.Empty);
            }

            Hashtable hashSla = new Hashtable();

            foreach (SourceListSetEntry slse in Engine.SourceListSet)
            {
                if (!tableNames.Contains(slse.Name))
                    hashSla.Add(slse.Name, slse.List);
            }

            // Rows follow Hashtable enumeration order, which is not fixed; LoadSourceListSet adds
            // entries in whatever order the rows have.
            object[,] values = new object[hashSla.Count, 2];
            int index = 0;

            foreach (DictionaryEntry dictionaryEntry in hashSla)
            {
                values[index, 0] = dictionaryEntry.Key.ToString();
                if (dictionaryEntry.Value is DataView)
                {
                    // DataViews are stored as DataTables; LoadSourceListSet turns them back into
                    // views through DefaultView.
                    values[index, 1] = Utils.ConvertDataViewToDataTable(dictionaryEntry.Value as DataView);
                }
                else
                {
                    values[index, 1] = dictionaryEntry.Value;
                }
                index++;
            }

            switch (DataSourceCachingMode)
            {
                case DataSourceCachingMode.None:
                    // Under None the array is built but discarded.
                    return;
                case DataSourceCachingMode.ViewState:
                    DataSourceType valueType;
                    // valueType is not stored; LoadSourceListSet always passes
                    // DataSourceType.Other when reading.
                    string srcListSet = DataSourceSerializer.Serialize(values, out valueType);
                    ViewState["SourceListSet"] = srcListSet;
                    ViewState["SLTableSource"] = SourceListSet.TableSource;
                    break;
                case DataSourceCachingMode.Session:
                    // The session holds the array itself, not a serialized string. Keys are
                    // prefixed with ClientID so several grids on a page keep separate entries.
                    Page.Session[ClientID + "SourceListSet"] = values;
                    Page.Session[ClientID + "SLTableSource"] = SourceListSet.TableSource;

                    break;
            }
        }
        /// <summary>
        /// API to serialize the data source to View State / Session variable
        /// </summary>
        private void SaveDataSource()
        {
            // The serialized text and its DataSourceType are written under keys that
            // LoadDataSource reads for the same caching mode.
            DataSourceType dataSourceType;
            string dataSource = null;

            switch (DataSourceCachingMode)
            {
                case DataSourceCachingMode.None:
                    return;
                case DataSourceCachingMode.ViewState:
                    if (DataSource != null)
                    {
                        dataSource = DataSourceSerializer.Serialize(DataSource, out dataSourceType);
                        ViewState["DataSourceType"] = dataSourceType;
                    }
                    // The key is written even when DataSource is null, so a value left from an
                    // earlier request is replaced by null.
                    ViewState["DataSource"] = dataSource;
                    break;
                case DataSourceCachingMode.Session:
                    if (DataSource != null)
                    {
                        // Anonymous-type objects are stored as they are, without serializing;
                        // LoadDataSource makes the same check when reading them back.
                        if (!Utils.CheckIfAnonymousType(DataSource))
                        {
                            dataSource = DataSourceSerializer.Serialize(DataSource, out dataSourceType);
                            Page.Session[ClientID + "DataSourceType"] = dataSourceType;
                            Page.Session[ClientID + "DataSource"] = dataSource;
                        }
                        else
                            Page.Session[ClientID + "DataSource"] = DataSource;
                    }

                    break;
            }
        }

        private object SaveAllOptionsState()
        {
            // Only slot 0 is filled, but the array has three slots because LoadAllOptionsState
            // throws for any other length.
            object[] states = new object[3];

            if (options != null)
            {
                // Nothing is stored when the options field is null; slot 0 then stays null and is
                // skipped on load.
                states[0] = SaveOptionsState(options);
            }

            return states;
        }


        private void LoadAllOptionsState(object allOptions)
        {
            if (allOptions is object[])
            {
                object[] states = allOptions as object[];
                if (states.Length != 3)
                {
                    // A wrong length means the state has a layout this loader does not read, so it
                    // refuses to continue.
                    throw new ArgumentException("Problem loading options state on postback.");
                }

                // Slot 0 is used only if it is a long; any other value leaves the options
                // untouched.
                if (states[0] != null && states[0] is long)
                {
                    LoadOptionsState(Options, (long)states[0]);
                }
            }
        }


        /// <summary>
        /// Reverses SaveBaseStyles: each key becomes a GridTableBaseStyle with that name and the
        /// stored style data. Entries already in BaseStyles are not removed here.
        /// </summary>
        private void LoadBaseStyles(object state)
        {
            if (state != null)
            {
                StateBag bag = new StateBag();
                ((IStateManager)bag).LoadViewState(state);
                foreach (string name in bag.Keys)
                {
                    // "as GridStyleInfoStore" yields null for values of any other type.
                    GridStyleInfoStore store = bag[name] as GridStyleInfoStore;
                    GridTableBaseStyle baseStyle = new GridTableBaseStyle(name);
                    baseStyle.StyleInfo = new GridTableCellStyleInfo(store);
                    BaseStyles.Add(baseStyle);
                }
            }
        }

        private object SaveBaseStyles()
        {
            if (BaseStyles.Count > 0)
            {
                StateBag bag = new StateBag();
                ((IStateManager)bag).TrackViewState();
                foreach (GridTableBaseStyle baseStyle in BaseStyles)
                {
                    bag[baseStyle.Name] = baseStyle.StyleInfo.Store;
                }
                return ((IStateManager)bag).SaveViewState();
            }
            // Null means no base styles exist; LoadBaseStyles does nothing for null.
            return null;
        }
        
        #region TableScroller

        /// <summary>
        /// Scrollable element of TableScroller. 
        /// </summary>
        [Browsable(false)]
        public Table TopLevelTable
        {
            get
            {
                return topLevelTable;
            }
        }

        /// <summary>
        /// Handle TemplateCommand events (thrown by the templates contained in the ITemplate controls).
        /// </summary>
        /// <param name="source"></param>
        /// <param name="e"></param>
        /// <returns></returns>
        protected override bool OnBubbleEvent(Object source, EventArgs e)
        {
            // Template commands are forwarded to OnTemplateCommand and returning true stops them
            // bubbling further up; other events return false and keep bubbling to parent controls.
            if (e is TemplateCommandEventArgs)
            {
                TemplateCommandEventArgs args = e as
                    TemplateCommandEventArgs;
                OnTemplateCommand(args);
                return true;
            }
            return false;
        }

        #endregion

        #region Events

        protected override void OnInit(EventArgs e)
        {
            // The grid cannot be nested in a TableScroller control, so init stops with an
            // exception.
            if (Parent is Syncfusion.Web.UI.WebControls.Shared.TableScroller)
            {
                throw new Exception("An unhandled exception has occurred - GridGroupingControl has built-in TableScroller and it cannot be placed in another Tablescroller control");
            }
            else
                if (!EnableViewState && DataSourceCachingMode == DataSourceCachingMode.None)
                {
                    throw new Exception(GridGroupingStringResources.GetResourceString("GridControl_OnInit_EnsVwStat_Mode_None").Message);
                }

                {
                    // This block runs only when neither check above has thrown.
                    base.OnInit(e);

                    // Ensure that child controls are created at this stage;
                    // seems to be required before any operations with viewstates.
                    if (!DesignTime)
                    {
                        // Child controls are created before view state is loaded, outside design
                        // time.
                        EnsureChildControls();
                    }

                    if (Page != null && Page.Application != null)
                    {

                        // Reads the hidden fields that CreateHiddenControls writes, so
                        // DataSourceID and DataMember from the client are restored before data
                        // binding.
                        object on = Page.Request.Params[RenderID + "DataSourceID"];
                        if (on != null)
                            DataSourceID = on.ToString();

                        object DM = Page.Request.Params[RenderID + "DataMember"];
                        if (DM != null)
                            DataMember = DM.ToString();
                    }
                }
        }

        protected override void OnLoad(EventArgs e)
        {
            ggwrmWebResourceManager = new GroupingGridWebResourceManager(this);

            isOnLoad = true;

            // The filter dialog window is added only when filtering is allowed, outside design
            // mode, and when the filter bar text cell is not shown.
            if (TableDescriptor.AllowFilter && !DesignMode && !TopLevelGroupOptions.ShowFilterBarTextCell)
            {
                CreateFilterDialogWindow();
            }

            // Handling PostBack for DataSourceCachingMode.Session mode in explicit mode

            if (!EnableViewState)
            {
                // With view state off, LoadViewState does not run its restore, so on postback the
                // session cache is reloaded here, or under None the data is bound again.
                if (Page.IsPostBack)
                {
                    switch (DataSourceCachingMode)
                    {
                        case DataSourceCachingMode.Session:
                            LoadSourceListSet();
                            LoadDataSource();
                            break;
                        case DataSourceCachingMode.None:
                            base.DataBind();
                            break;
                    }
                    if (CurrentTable.CurrentElement != null)
                    {
                        m_bIsInitializing = false;
                    }
                }
            }

            // The current row is restored only if no current element exists yet; either way
            // initialization is then marked finished.
            if (CurrentTable.CurrentElement == null)
            {
                LoadCurrentRow();
                m_bIsInitializing = false;
            }

            if (Page.IsPostBack || Page.IsCallback)
            {
                // On postback or callback the control hierarchy is rebuilt only when a data source
                // is present.
                if (DataSource != null)
                    CreateControlHierarchy();
            }

            if (DataSourceID != string.Empty || DataSource != null)
            {
                if (!Page.IsPostBack)
                {
                    // A first request binds through EnsureDataBound; on postbacks the data was
                    // restored earlier.
                    EnsureDataBound();
                }
                base.OnLoad(e);
            }

            // Design-time componentmodel
            EnsureEngineInit();

            // Applies widths posted in the ResizedColumns hidden field, after the engine is
            // initialized.
            DoColumnsResizing();

            isOnLoad = false;
        }

        /// <summary>
        /// Computes the total row count reported to pagers. Without paging on demand, this is the
        /// filtered record count, or GetGroupCount when columns are grouped. With paging on demand,
        /// a handler supplies the count, values of zero or less become 0, and the group rows are
        /// added when grouped.
        /// </summary>
        private void SetPagingContainers()
        {
            IPagingContainer ipagingContainer = this;
            int recordRownCount = 0;

            if (!ipagingContainer.IsPagingOnDemand)
            {
                if (TableDescriptor.GroupedColumns.Count == 0)
                {
                    recordRownCount = Table.TopLevelGroup.FilteredRecords.Count;
                }
                else
                {
                    recordRownCount = GetGroupCount();
                }
            }
            else
            {
                GridPagerOnDemandTotalRowCountArgs e = new GridPagerOnDemandTotalRowCountArgs();
                OnPagingContainerDemandTotalRowCountAvailable(e);

                recordRownCount = (e.TotalRowCount > 0) ? e.TotalRowCount : 0;

                if (TableDescriptor.GroupedColumns.Count > 0)
                {
                    recordRownCount += GetGroupCount();
                }
            }

            // _isAlreadyPaged suppresses only the IPagingContainer event; the
            // IPageableItemContainer event below is always raised with the same count.
            if (!_isAlreadyPaged)
                OnPagingContainerTotalRowCountAvailable(new GridPagerEventArgs(ipagingContainer.StartRowIndex, ipagingContainer.MaximumRows, recordRownCount));
            IPageableItemContainer delegateInstance = this;

            OnPageableContainerTotalRowCountAvailable(new PageEventArgs(delegateInstance.StartRowIndex, delegateInstance.MaximumRows, recordRownCount));
        }

        /// <summary>
        /// Counts rows under the top-level group's direct child groups; nested groups are not
        /// walked. Without a pass-through result, A (3 records, expanded), B (2, collapsed) and C
        /// (0 records) give 4 + 1 + 0 = 5. With a pass-through result, collapsed groups add
        /// nothing, and an expanded group adds its records plus 1.
        /// </summary>
        private int GetGroupCount()
        {
            int _groupCount = 0;

            Group _topLevelGroup = Table.TopLevelGroup;

            if (_topLevelGroup.ParentTable.PassThroughGroupingResult != null)
            {
                foreach (Group childGroup in _topLevelGroup.Groups)
                {
                    if (childGroup.IsExpanded)
                        _groupCount += childGroup.GetFilteredRecordCount() + 1;
                }
            }
            else
            {
                foreach (Group childGroup in _topLevelGroup.Groups)
                {
                    if (childGroup.GetFilteredRecordCount() > 0 && !childGroup.IsExpanded)
                        _groupCount += 1;
                    else if (childGroup.GetFilteredRecordCount() > 0 && childGroup.IsExpanded)
                        _groupCount += childGroup.GetFilteredRecordCount() + 1;
                }
            }

            return _groupCount;
        }

        /// <summary>
        /// Adds a child window, with ID set to the grid ID plus "_FilterDialog", that keeps its own
        /// view state off.
        /// </summary>
        private void CreateFilterDialogWindow()
        {
            Window _window = new Window();
            _window.Source = "javascript:''";
            _window.ID = ID + "_FilterDialog";
            _window.Title = "Filter Condition Dialog";
            _window.PersistDuringAsyncPostBack = true;
            _window.AutoFormat = "Office2007 Blue";
            _window.EnableViewState = false;
            Controls.Add(_window);
        }

        /// <summary>
        /// The posted value holds name and width pairs separated by semicolons. For example,
        /// "Name;120;Price;80" calls ResizeColumn("Name","120") and then
        /// ResizeColumn("Price","80"). Empty pieces are dropped, so the pairs are built from the
        /// pieces that remain.
        /// </summary>
        private void DoColumnsResizing()
        {

            string cols = Page.Request.Params[RenderID + "ResizedColumns"];
            if (cols != null)
            {
                string[] all = cols.Split(";".ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
                for (int i = 0; i < all.Length; i += 2)
                {
                    ResizeColumn(all[i], all[i + 1]);
                }
            }
        }
        #endregion

        protected override void PerformDataBinding(System.Collections.IEnumerable data)
        {
            // An XmlDataSource becomes the DataSource itself rather than the enumerated data.
            IDataSource ds = GetDataSource();
            if (ds is XmlDataSource)
            {
                DataSource = ds;
                return;
            }
            // Null data is assigned only when m_bRequiresBindToNull is set; otherwise the current
            // DataSource is kept.
            if (data != null || m_bRequiresBindToNull)
            {
                DataSource = data;
            }
        }
        #region RENDER

        protected override void RenderContents(HtmlTextWriter writer)
        {
            // Outside the designer, the hidden state fields are written before the child content.
            if (!InDesigner)
                CreateHiddenControls(writer);

            base.RenderContents(writer);
        }
        protected override HtmlTextWriterTag TagKey
        {
            get
            {
                return HtmlTextWriterTag.Div;
            }
        }

        internal JScriptSerializer Scripter
        {
            get
            {
                // Created on first access and reused afterward.
                if (scripter == null)
                    scripter = new JScriptSerializer();

                return scripter;
            }
        }

        protected override void Render(HtmlTextWriter writer)
        {
            // At design time the designer reference is detached while rendering and put back
            // afterward. A one-cell table is written around the hierarchy build before the base
            // control renders.
            if (DesignTime)
            {
                GridGroupingWebControlDesigner designer = null;
                designer = ControlDesigner;
                ControlDesigner = null;
                writer.AddAttribute(HtmlTextWriterAttribute.Cellpadding, "0");
                writer.AddAttribute(HtmlTextWriterAttribute.Cellspacing, "0");
                writer.RenderBeginTag(HtmlTextWriterTag.Table);
                writer.RenderBeginTag(HtmlTextWriterTag.Tr);
                writer.RenderBeginTag(HtmlTextWriterTag.Td);
                CreateControlHierarchy();
                writer.RenderEndTag();
                writer.RenderEndTag();
                writer.RenderEndTag();
                base.Render(writer);
                if (UseAutoFormat)
                {
                    // Auto-format styles are written inline, because page-level style registration
                    // is not used in the designer path.
                    RenderDesignTimeAutoFormatStyles(writer);
                }
                ControlDesigner = designer;
            }
            else
            {
                // At run time the hierarchy is rebuilt for every render, and styles are written
                // after the control; RegisterStyles runs only when there is no data source.
                CreateControlHierarchy();
                base.Render(writer);
                RenderStyles(writer);
                if (DataSource == null)
                {
                    RegisterStyles();
                }
            }
        }

        private void RenderDesignTimeAutoFormatStyles(HtmlTextWriter writer)
        {
            // A fresh resource manager is created here so that the design-time render path has one
            // of its own.
            ggwrmWebResourceManager = new GroupingGridWebResourceManager(this);
            IAutoFormat autoFormat = this;
            string linkUrl = autoFormat.GetAutoFormatCSSLink(autoFormat.AutoFormat);
            string styleBody =
                ggwrmWebResourceManager.GetResourceBodyString(
                    EResourceFileType.StyleSheet, EResourceScope.DesignTime, linkUrl);
            // A style element is rendered only when the resource returns a non-empty body.
            if (!Utilities.IsStringEmpty(styleBody))
            {
                Web.UI.HTML.HtmlStyleElement htmlStyle = new Web.UI.HTML.HtmlStyleElement();
                htmlStyle.InnerHtml = styleBody;
                htmlStyle.RenderControl(writer);
            }
        }

        /// <summary>
        /// All field IDs are prefixed with RenderID. ResizedColumns, DataSourceID and DataMember
        /// are read back by DoColumnsResizing and OnInit.
        /// </summary>
        private void CreateHiddenControls(HtmlTextWriter writer)
        {
            // hiddens
            CreateHiddenInput(writer, RenderID + "CurrentRow", RenderID + "CurrentRow",
                              CurrentRow != null ? CurrentRow.ClientID : String.Empty);

            // This input gets no name attribute, so the browser does not post it with the form.
            CreateHiddenInput(writer, RenderID + "State", "", IsEditing ? "Edit" : "");

            CreateHiddenInput(writer, RenderID + "ShiftPressed", RenderID + "ShiftPressed", "");

            CreateHiddenInput(writer, RenderID + "CtrlPressed", RenderID + "CtrlPressed", "");

            // images
            CreateHiddenImage(writer, RenderID + "arrowup", Images.ArrowUp);

            CreateHiddenImage(writer, RenderID + "arrowdown", Images.ArrowDown);

            // selection
            CreateHiddenInput(writer, RenderID + "SelectedRows", RenderID + "SelectedRows", "");

            CreateHiddenInput(writer, RenderID + "UnSelectedRows", RenderID + "UnSelectedRows", "");

            // column resizing
            CreateHiddenInput(writer, RenderID + "ResizedColumns", RenderID + "ResizedColumns", "");

            CreateHiddenInput(writer, RenderID + "DataSourceID", RenderID + "DataSourceID", DataSourceID);

            CreateHiddenInput(writer, RenderID + "DataMember", RenderID + "DataMember", DataMember);

            CreateColumnSizerImage(writer);

            // hidden columns
            CreateHiddenInput(writer, RenderID + "HiddenColState", RenderID + "HiddenColState", "");

        }

        /// <summary>
        /// Writes one hidden input. No element is written when id is empty, and the value attribute
        /// is omitted when val is null or empty.
        /// </summary>
        private void CreateHiddenInput(HtmlTextWriter writer, string id, string name, string val)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Type, "hidden");

            if (id != "")
            {
                writer.AddAttribute(HtmlTextWriterAttribute.Id, id);
                if (name != "")
                {
                    writer.AddAttribute(HtmlTextWriterAttribute.Name, name);
                }
                if (val != null && val != "")
                {
                    writer.AddAttribute(HtmlTextWriterAttribute.Value, val);
                }
                writer.RenderBeginTag(HtmlTextWriterTag.Input);
                writer.RenderEndTag();
                writer.WriteLine("");
            }
        }

        /// <summary>
        /// Writes an image with an empty alt text, hidden through the shared render helper, so the
        /// arrow image is already in the page.
        /// </summary>
        private void CreateHiddenImage(HtmlTextWriter writer, string name, string imgSrc)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Id, name);
            writer.AddAttribute(HtmlTextWriterAttribute.Src, imgSrc);
            writer.AddAttribute(HtmlTextWriterAttribute.Alt, "");
            RenderUtils.AddHiddenElementAttributes(writer);
            writer.RenderBeginTag(HtmlTextWriterTag.Img);
            writer.RenderEndTag();
            writer.WriteLine("");
        }

        /// <summary>
        /// Writes the hidden column-sizer div, styled by CssClass plus c_sColumnSizerSuffix. The
        /// onselectstart handler and -moz-user-select stop text selection on it.
        /// </summary>
        private void CreateColumnSizerImage(HtmlTextWriter writer)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Id, RenderID + "sizerline");
            writer.AddAttribute("onselectstart", "return false;");
            writer.AddStyleAttribute("-moz-user-select", "none");
            writer.AddAttribute(HtmlTextWriterAttribute.Class, CssClass + c_sColumnSizerSuffix);
            RenderUtils.AddHiddenElementAttributes(writer);

            writer.RenderBeginTag(HtmlTextWriterTag.Div);
            writer.RenderEndTag();
            writer.WriteLine("");
        }

        /// <summary>
        /// With one row per record, a column counts as visible when it is in VisibleColumns; with
        /// several rows it must be in a column set. A grouped column also qualifies when the group
        /// drop area is shown, even if column headers are hidden.
        /// </summary>
        private bool IsVisibleOrInGroupDropArea(GridColumnDescriptor column, GridTable table)
        {
            GridTableDescriptor tableDescriptor = table.TableDescriptor;
            bool columnHeaderVisible = tableDescriptor.TopLevelGroupOptions.ShowColumnHeaders;
            bool bColumnVisible = false;

            if (tableDescriptor.RowsPerRecord == 1)
            {
                bColumnVisible = (tableDescriptor.VisibleColumns.Find(column.Name) != -1);
            }
            else
            {
                bColumnVisible = tableDescriptor.ColumnSets.ContainsColumn(column.Name);
            }

            if ((columnHeaderVisible && bColumnVisible != false) ||
                (tableDescriptor.GroupedColumns.IndexOf(column.Name) != -1 && ShowGroupDropArea))
            {
                return true;
            }

            return false;
        }

        private void RenderDraggingHeaders(HtmlTextWriter writer, GridTable table)
        {
            // Dragging headers are needed only when columns can be dragged or sorted.
            if (table.TableDescriptor.TableOptions.AllowDragColumns || table.TableDescriptor.TableOptions.AllowSortColumns)
            {
                for (int columnIndex = 0; columnIndex < table.TableDescriptor.Columns.Count; columnIndex++)
                {
                    GridColumnDescriptor column = (GridColumnDescriptor)table.TableDescriptor.Columns[columnIndex];

                    if (IsVisibleOrInGroupDropArea(column, table) && column.HeaderTemplate == null)
                    {
                        // The style copies ControlStyle but uses the dragging back color and
                        // clears all border settings.
                        TableItemStyle style = new TableItemStyle();
                        style.CopyFrom(ControlStyle);
                        style.BackColor = DraggingHeaderBackColor;
                        style.BorderColor = Color.Empty;
                        style.BorderStyle = BorderStyle.NotSet;
                        style.BorderWidth = Unit.Empty;

                        RenderDraggingHeader(writer, table, column, style);
                    }
                }
            }


            // Related master-detail tables are processed recursively, whether or not this table
            // allows dragging or sorting.
            foreach (RelationDescriptor rd in table.TableDescriptor.Relations)
            {
                if (rd.RelationKind == RelationKind.RelatedMasterDetails)
                    RenderDraggingHeaders(writer, table.RelatedTables[rd.Name] as GridTable);
            }
        }
        #endregion


    }
}
