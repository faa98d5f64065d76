/*
 * A page base class whose view settings come from an XML file under ~/App_Data, loaded once in the
 * constructor that derived pages call with a file name. Each property reads one attribute under
 * /ViewConfig/GeneralViewSettings. It falls back to a default when the file, node or attribute is
 * missing or unparsable, because every lookup swallows its exception. The property setters do
 * nothing. OnLoad uses these values to redirect viewers unless AllowView is true, and to add a
 * Refresh header on the first load. ConfigColumns reorders, renames or removes DataTable columns
 * according to the file's Column entries.
 */
using System;
using System.Data;
using System.Configuration;
using System.Web;
using System.Xml;
using System.Xml.XPath;

using eyeShareUiInfrastructure.State;
using CommonUiInfrastructure.Helpers;

public class ViewBasePage : System.Web.UI.Page
{

    /// <summary>
    /// Never null once constructed, since GetConfigurationFile always returns a document. If
    /// loading failed, the document is empty and every lookup hits a null node and returns its
    /// default.
    /// </summary>
    private XmlDocument _xml = null;

    protected override void OnLoad(EventArgs e)
    {
        // base.OnLoad raises the Load event, so Load handlers run before the access check below.
        base.OnLoad(e);
        if (!RequestedAllowView)
        {
            // Passing true ends the response here, so the refresh step never runs for a refused
            // view.
            Response.Redirect("~/Default.aspx", true);
        }

        // The header is added only on the first GET, not on postbacks. For example, Time="30"
        // sends "Refresh: 30".
        if (!Page.IsPostBack && RequestedAutoRefreshEnabled)
        {
            Response.AddHeader("Refresh", RequestedAutoRefreshTime.ToString());
        }
    }

    /// <summary>
    /// Cultures Setting of the current View.
    /// </summary>
    public string RequestedCulture
    {
        get
        {
            string culture = string.Empty;
            try
            {
                // A missing node or attribute throws NullReferenceException, which is caught,
                // leaving the empty string.
                culture = _xml.SelectSingleNode("/ViewConfig/GeneralViewSettings/Culture").Attributes["Value"].Value;
            }
            catch (Exception) { }
            return culture;
        }
        set { }
    }

    /// <summary>
    /// View Title
    /// </summary>
    public string RequestedViewTitle
    {
        get
        {
            string viewTitle = string.Empty;
            try
            {
                viewTitle = _xml.SelectSingleNode("/ViewConfig/GeneralViewSettings/ViewTitle").Attributes["Value"].Value;
            }
            catch (Exception) { }
            return viewTitle;
        }
        set { }
    }

    /// <summary>
    /// Time Zone offset
    /// </summary>
    public double RequestedTimezone
    {
        get
        {
            double timezone = 0;
            try
            {
                // For example, Value="2" gives 2.0. A missing or non-numeric value leaves 0.
                timezone = double.Parse(_xml.SelectSingleNode("/ViewConfig/GeneralViewSettings/TimezoneOffset").Attributes["Value"].Value);
            }
            catch (Exception) { }
            return timezone;
        }
        set { }
    }

    /// <summary>
    /// Is auto scrolling enabled for this view. default is off.
    /// </summary>
    public bool RequestedAutoScrollEnabled
    {
        get
        {
            bool autoScrollEnabled = false;
            try
            {
                // bool.Parse accepts only "true" or "false", ignoring case. Any other text throws
                // and is caught, so the property reads false.
                autoScrollEnabled = bool.Parse(_xml.SelectSingleNode("/ViewConfig/GeneralViewSettings/AutoScroll").Attributes["Enabled"].Value);
            }
            catch (Exception) { }
            return autoScrollEnabled;
        }
        set { }
    }

    /// <summary>
    /// Auto scroll interval. default is 10000.
    /// </summary>
    public int RequestedAutoScrollTime
    {
        get
        {
            int autoScrollTime = 10000;
            try
            {
                // The Time attribute shares the AutoScroll node with Enabled. A missing or
                // non-integer value keeps 10000.
                autoScrollTime = int.Parse(_xml.SelectSingleNode("/ViewConfig/GeneralViewSettings/AutoScroll").Attributes["Time"].Value);
            }
            catch (Exception) { }
            return autoScrollTime;
        }
        set { }
    }

    /// <summary>
    /// Is auto refresh enabled for this view. default is off.
    /// </summary>
    public bool RequestedAutoRefreshEnabled
    {
        get
        {
            bool autoRefreshEnabled = false;
            try
            {
                autoRefreshEnabled = bool.Parse(_xml.SelectSingleNode("/ViewConfig/GeneralViewSettings/AutoRefresh").Attributes["Enabled"].Value);
            }
            catch (Exception) { }
            return autoRefreshEnabled;
        }
        set { }
    }

    /// <summary>
    /// Auto refresh interval in seconds. default is 60.
    /// </summary>
    public int RequestedAutoRefreshTime
    {
        get
        {
            int autoRefreshTime = 60;
            try
            {
                autoRefreshTime = int.Parse(_xml.SelectSingleNode("/ViewConfig/GeneralViewSettings/AutoRefresh").Attributes["Time"].Value);
            }
            catch (Exception) { }
            return autoRefreshTime;
        }
        set { }
    }

    /// <summary>
    /// Is viewing this page allowed. default is off.
    /// </summary>
    public bool RequestedAllowView
    {
        get
        {
            bool allowView = false;
            try
            {
                // Anything but a parsable "true" denies the view. This includes a missing file, so
                // every view needs its XML to grant access explicitly.
                allowView = bool.Parse(_xml.SelectSingleNode("/ViewConfig/GeneralViewSettings/AllowView").Attributes["Value"].Value);
            }
            catch (Exception) { }
            return allowView;
        }
        set { }
    }

    /// <summary>
    /// Any custom setting based on xpath and attribute name
    /// </summary>
    public string RequestCustomSetting(string xpath, string attrName)
    {
        string settValue = string.Empty;
        try
        {
            // Returns the empty string when the xpath matches nothing or the attribute is absent,
            // so callers cannot tell "missing" from an empty value.
            settValue = _xml.SelectSingleNode(xpath).Attributes[attrName].Value;
        }
        catch (Exception) { }
        return settValue;
    }

    /// <summary>
    /// Constructor to load View configuration from XML.
    /// </summary>
    /// <param name="configFile"></param>
    public ViewBasePage(string configFile)
    {
        _xml = GetConfigurationFile(configFile);
    }

    private XmlDocument GetConfigurationFile(string configFile)
    {
        XmlDocument xmlDoc = new XmlDocument();
        // With no resolver, DTDs or external entities referenced by the file are not fetched while
        // loading.
        xmlDoc.XmlResolver = null;
        try
        {
            // The name is appended to the App_Data path. Any load error is swallowed and leaves an
            // empty document.
            xmlDoc.Load(HttpContext.Current.Server.MapPath("~/App_Data/" + configFile));
        }
        catch (Exception) { }
        return xmlDoc;
    }

    protected void ConfigColumns(DataColumnCollection cols)
    {
        // An empty document yields no nodes, so the columns stay unchanged.
        XPathNodeIterator xPNI = _xml.CreateNavigator().Select("/ViewConfig/ColumsViewSettings/Column");
        // Counts the visible columns placed so far, putting them at ordinals 0, 1, 2 in file
        // order. Unlisted columns follow them. For a table A,B,C,D with entries B visible, A
        // visible and C hidden, the result is B,A,D.
        int i = 0;

        // Iterates over all columns specified in the XML configuragion file.
        while (xPNI.MoveNext())
        {
            string colName = xPNI.Current.GetAttribute("Name", "");
            string colDisplayName = xPNI.Current.GetAttribute("DisplayName", "");
            // This parse is not guarded. A missing Visible attribute gives "" and throws
            // FormatException to the caller.
            bool colVisible = bool.Parse(xPNI.Current.GetAttribute("Visible", ""));

            // Entries match on the original column name and are skipped when absent. After a
            // rename, a later entry using the old name no longer matches.
            if (cols.Contains(colName))
            {
                if (colVisible == true)
                {
                    cols[colName].SetOrdinal(i++);
                    if (! string.IsNullOrEmpty(colDisplayName))
                    {
                        cols[colName].ColumnName = colDisplayName;
                    }
                }
                else
                {
                    cols.Remove(colName);
                }
            }
        }
    }
}
