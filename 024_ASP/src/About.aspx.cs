/*
 * Fills the About user control on each load by writing the product version into the version label.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using CommonUiInfrastructure;
using eyeShareService.ServiceInterface;
using CommonInfrastructure;
using eyeShareService.DataEntities;

public partial class About : System.Web.UI.UserControl
{
    protected void Page_Load(object sender, EventArgs e)
    {
        InitControls();
    }

    private void InitControls()
    {
        SetProductVersion();
    }

    private void SetProductVersion()
    {
        // The version is a fixed literal, so it changes only when this line is edited.
        lblVersion.Text = "1.53.100509.1";
    }
}
