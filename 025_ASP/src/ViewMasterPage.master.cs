using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

/// <summary>
/// Handles common panels across all view master pages, actually this is the common shell for all view master pages
/// </summary>
public class Views_ViewMasterPage : System.Web.UI.MasterPage
{
    protected System.Web.UI.ScriptManager ScriptManager1;
    protected System.Web.UI.WebControls.Label lblViewTitle;
    protected System.Web.UI.WebControls.ContentPlaceHolder ContentPlaceHolder1;
    protected System.Web.UI.HtmlControls.HtmlForm form1;

    protected void Page_Load(object sender, EventArgs e)
    {
        ConfigModule objConfig;

        objConfig = new ConfigModule();
        // DoInit runs before CheckLicense. It runs on every request, postbacks included, for every
        // page using this master.
        objConfig.DoInit();

        objConfig.CheckLicense();
    }
}
