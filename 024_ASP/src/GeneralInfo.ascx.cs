/*
 * On each load, reads the General/GeneralSettings configuration section into a field and registers
 * a startup script that defines a client-side toolbar handler for opening the help page in a new
 * window. Server-side toolbar clicks are passed on to any subscribers of ToolbarItemClick, with
 * this control as the sender.
 */
#region

using System;
using ASP;
using System.Collections.Specialized;
using System.Configuration;
using System.Text;
using System.Web.Profile;
using System.Web.UI;
using CommonUiInfrastructure.Helpers;
using Syncfusion.Web.UI.WebControls.Tools;

#endregion

public partial class GeneralInfo : UserControl
{
    #region Local Variables

    private const string GENERAL_SETTINGS = "GeneralSettings";
    /// <summary>
    /// Refilled on every Page_Load and null before the first load.
    /// </summary>
    private NameValueCollection generalSettings;

    #endregion Local Variables

    #region Delegates

    /// <summary>
    /// handles a toolbar item click
    /// </summary>
    /// <param name="from"></param>
    /// <param name="args"></param>
    public delegate void ToolbarItemDelegate(object from, ToolBarControl.ToolBarCommandEventArgs args);

    #endregion Delegates

    #region Events

    public event ToolbarItemDelegate ToolbarItemClick;

    #endregion Events

    #region Properties

    protected DefaultProfile Profile
    {
        // Direct cast, so a profile of any other type throws instead of yielding null.
        get { return (DefaultProfile)Context.Profile; }
    }

    protected global_asax ApplicationInstance
    {
        get { return (global_asax)Context.ApplicationInstance; }
    }

    #endregion Properties

    #region Page Events

    protected void Page_Load(object sender, EventArgs e)
    {
        InitControls();
    }

    #endregion Page Events

    #region Local Methods
    /// <summary>
    /// build toobar click client script
    /// </summary>
    /// <returns></returns>
    private string BuildClientScript()
    {
        StringBuilder sb = new StringBuilder();
        // The generated function matches items by their Text. Only an item whose text is exactly
        // "Help" opens the window; empty text and any other text do nothing.
        sb.Append("function GeneralInfoToolBarItemSelect(oitem) {\n\r");
        sb.Append("if (oitem.Text != '') {\n\r");
        sb.Append("switch (oitem.Text) {\n\r");
        sb.Append("case \"Help\":\n\r");
        // The help URL is made absolute on the server and embedded as a string literal in the
        // script.
        sb.AppendFormat("window.open('{0}','Help','width=800,height=600,resizable=yes,scrollbars=yes')\n\r",
                        NavigationHelper.GetAbsoluteUrl("/Help/index.html"));
        sb.Append("break;\n\r");
        sb.Append("default:\n\r  break;\n\r } \n\r } \n\r } \n\r");
        return sb.ToString();
    }
    /// <summary>
    /// to initialize all the controls
    /// </summary>
    private void InitControls()
    {
        generalSettings =
            (NameValueCollection)
            ConfigurationManager.GetSection(string.Format("General/{0}", GENERAL_SETTINGS));
        // Registered under the key "GeneralInfoScript" with this control's type.
        ClientScriptHelper.RegisterStartupScript(Page, GetType(), "GeneralInfoScript", BuildClientScript(), true);
    }

    #endregion Local Methods

    #region Toolbar

    /// <summary>
    /// toelbar click
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void tbGeneralInfo_Click(object sender, ToolBarControl.ToolBarCommandEventArgs e)
    {
        OnToolBarItemClicked(e);
    }

    /// <summary>
    /// fires event of tooolbar item clicked
    /// </summary>
    /// <param name="args"></param>
    protected void OnToolBarItemClicked(ToolBarControl.ToolBarCommandEventArgs args)
    {
        // With no subscribers the event is null, and the click is dropped.
        if (ToolbarItemClick != null)
        {
            ToolbarItemClick(this, args);
        }
    }

    #endregion Toolbar
}
