// Stand-in for the shared web parts of the Syncfusion web libraries that the grid web control (052) uses: the edit
// boxes of a cell being edited (numbers, currency, masks, dates, a multi-column list), the scroller around the grid's
// table, the collector of the element ids, attributes, events and styles the grid hands to its client script, and
// the registration of a control's script, style sheet and page resources.
using System;
using System.Collections.Generic;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Syncfusion.Web.UI.WebControls.Shared
{
    public class NumericTextBox : TextBox
    {
        public string ClientObjectId { get; set; }
        public int DecimalDigits { get; set; }
        public double Value { get { double d; return double.TryParse(Text, out d) ? d : 0; } set { Text = value.ToString("F" + DecimalDigits); } }
    }
    public class CurrencyTextBox : TextBox { }

    public class MaskedEditTextBox : TextBox
    {
        public string Mask { get; set; }
    }

    public class DropDownCalendarControl : TextBox
    {
        public DateTime? SelectedDate { get; set; }
        public DateTimeFormatType Format { get; set; }
    }

    public class MultiColumnDropDownCombo : DropDownList
    {
        private readonly PopupControlContainer popup = new PopupControlContainer();

        /// <summary>The combo's parts by type: its popup.</summary>
        public object GetService(Type serviceType) { return serviceType == typeof(PopupControlContainer) ? popup : null; }
    }

    /// <summary>A box that scrolls the table in it, keeping FrozenRows rows and FrozenCols columns in view.</summary>
    public class TableScroller : Panel
    {
        private string scrollToRow;

        public TableScroller(System.Web.UI.WebControls.Table table, bool designTime)
        {
            Controls.Add(table);
            DesignTime = designTime;
            ScrollBars = ScrollBars.Auto;
        }

        public bool DesignTime { get; private set; }
        public int FrozenRows { get; set; }
        public int FrozenCols { get; set; }
        public bool ShouldRestoreScrollPosition { get; set; }
        public new void EnsureChildControls() { base.EnsureChildControls(); }

        /// <summary>Scrolls the row with this id into view when the page loads.</summary>
        public void ScrollToRow(string rowId) { scrollToRow = rowId; }

        protected override void OnPreRender(EventArgs e)
        {
            base.OnPreRender(e);
            if (scrollToRow != null && Page != null)
                Page.ClientScript.RegisterStartupScript(GetType(), ClientID + "scroll",
                    "var r = document.getElementById('" + scrollToRow + "'); if (r) r.scrollIntoView();", true);
        }
    }
}

namespace Syncfusion.Web.UI.WebControls.Shared.Common
{
    /// <summary>Collects, by element id, the attributes, events and styles a control's client script sets.</summary>
    public class JScriptSerializer
    {
        private readonly List<string> idList = new List<string>();
        private readonly List<Dictionary<string, string>> attributes = new List<Dictionary<string, string>>();
        private readonly List<Dictionary<string, string>> events = new List<Dictionary<string, string>>();
        private readonly List<Dictionary<string, string>> styleAttributes = new List<Dictionary<string, string>>();

        public List<string> IDList { get { return idList; } }
        public List<Dictionary<string, string>> Attributes { get { return attributes; } }
        public List<Dictionary<string, string>> Events { get { return events; } }
        public List<Dictionary<string, string>> StyleAttributes { get { return styleAttributes; } }

        public int AddElementID(string id)
        {
            int i = idList.IndexOf(id);
            if (i >= 0) return i;
            idList.Add(id);
            attributes.Add(new Dictionary<string, string>());
            events.Add(new Dictionary<string, string>());
            styleAttributes.Add(new Dictionary<string, string>());
            return idList.Count - 1;
        }

        public void AddElementAttribute(string id, string name, string value) { attributes[AddElementID(id)][name] = value; }
        public void AddStyleAttribute(string id, string name, string value) { styleAttributes[AddElementID(id)][name] = value; }

        public void AddElementEvent(string id, string eventName, string script) { AddElementEvent(id, eventName, script, false); }

        /// <summary>Sets the script an event runs; append adds it after the script already set.</summary>
        public void AddElementEvent(string id, string eventName, string script, bool append)
        {
            Dictionary<string, string> e = events[AddElementID(id)];
            string old;
            e[eventName] = append && e.TryGetValue(eventName, out old) ? old + ";" + script : script;
        }

        public void Clear()
        {
            idList.Clear();
            attributes.Clear();
            events.Clear();
            styleAttributes.Clear();
        }
    }
    public enum EResourceScope { ScriptSetCommon, DesignTime, Control }
    public enum EResourceFileType { Script, StyleSheet, Image, Html }
    public enum EResourceHtml { HttpErrorPage, GridPrintDialog }

    /// <summary>
    /// Registers a control's embedded scripts and style sheets with its page (once each, in order) and gives the
    /// URLs of its resources.
    /// </summary>
    public class WebResourceManager
    {
        private readonly Control control;
        private readonly string resourceRoot;
        private readonly List<string> scripts = new List<string>();
        private readonly List<string> styleSheets = new List<string>();

        public WebResourceManager(Control control, string resourceRoot)
        {
            this.control = control;
            this.resourceRoot = resourceRoot;
        }

        public void RegisterNeededCommonScriptSet() { }
        public void RegisterStandardCommonScriptSet() { }

        public void RegisterClientScriptResource(string name, EResourceScope scope)
        {
            if (!scripts.Contains(name)) scripts.Add(name);
        }

        public void RegisterClientCSSResource(string name, EResourceScope scope, string cssClass)
        {
            if (name.Length > 0 && !styleSheets.Contains(name)) styleSheets.Add(name);
        }

        public void RegisterStartupScript(Control owner, string key, string script)
        {
            if (control.Page != null) control.Page.ClientScript.RegisterStartupScript(owner.GetType(), key, script, true);
        }

        /// <summary>Writes the registered scripts and style sheets into the page.</summary>
        public void FlushRegistrationData()
        {
            Page page = control.Page;
            if (page == null) return;
            foreach (string s in scripts)
                page.ClientScript.RegisterClientScriptInclude(control.GetType(), s, GetResourceUrl("Scripts." + s));
            if (page.Header != null)
                foreach (string css in styleSheets)
                {
                    System.Web.UI.HtmlControls.HtmlLink link = new System.Web.UI.HtmlControls.HtmlLink();
                    link.Href = GetResourceUrl("CSS." + css);
                    link.Attributes["rel"] = "stylesheet";
                    link.Attributes["type"] = "text/css";
                    page.Header.Controls.Add(link);
                }
        }

        public string GetCommonHtmlWebResourceUrl(EResourceHtml html) { return GetResourceUrl("HTML." + html + ".htm"); }

        /// <summary>The text of an embedded resource, empty when the assembly has none of that name.</summary>
        public string GetResourceBodyString(EResourceFileType type, EResourceScope scope, string name)
        {
            using (System.IO.Stream s = control.GetType().Assembly.GetManifestResourceStream(resourceRoot + (type == EResourceFileType.StyleSheet ? "CSS." : "") + name))
                return s == null ? "" : new System.IO.StreamReader(s).ReadToEnd();
        }

        private string GetResourceUrl(string name)
        {
            return control.Page == null ? name : control.Page.ClientScript.GetWebResourceUrl(control.GetType(), resourceRoot + name);
        }
    }

    /// <summary>What a control has at hand while it prepares its page output.</summary>
    public class PreRenderingContext
    {
        public PreRenderingContext(WebResourceManager webResources) { WebResources = webResources; }
        public WebResourceManager WebResources { get; private set; }
    }
}

namespace Syncfusion.Windows.Forms.Grid
{
    /// <summary>A list control that shows its data source in a grid; its model and the grid child that holds it.</summary>
    public class GridListControl : System.Windows.Forms.Control
    {
        public object DataSource { get; set; }
    }

    public class GridListControlModel
    {
        public GridListControl ListControl { get; set; }
    }

    public class GridListControlChild
    {
        public GridListControlChild(GridListControl listControl, GridListControlModel model)
        {
            model.ListControl = listControl;
            Model = model;
        }

        public GridListControlModel Model { get; private set; }
    }

    /// <summary>The records of a grouping table as a list of their items.</summary>
    public class GridGroupTypedListRecordsCollection : List<object>
    {
        public GridGroupTypedListRecordsCollection(Syncfusion.Grouping.Table table)
        {
            Table = table;
            foreach (Syncfusion.Grouping.Record r in table.FilteredRecords) Add(r.GetData());
        }

        public Syncfusion.Grouping.Table Table { get; private set; }
        public Syncfusion.Grouping.TableDescriptor TableDescriptor { get { return Table.TableDescriptor; } }
    }

    public enum GridCellFlags { None }
    public enum GridGestures { None }
    public class GridCurrentCell { }

    /// <summary>Asks which cells a cell spans; a handler sets Range and Handled.</summary>
    public class GridQueryCoveredRangeEventArgs : EventArgs
    {
        public GridQueryCoveredRangeEventArgs(int rowIndex, int colIndex) : this(rowIndex, colIndex, GridRangeInfo.Empty) { }
        public GridQueryCoveredRangeEventArgs(int rowIndex, int colIndex, GridRangeInfo range) { RowIndex = rowIndex; ColIndex = colIndex; Range = range; }
        public int RowIndex { get; private set; }
        public int ColIndex { get; private set; }
        public GridRangeInfo Range { get; set; }
        public bool Handled { get; set; }
    }
}
