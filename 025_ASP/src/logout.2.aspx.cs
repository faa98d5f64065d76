/*
 * Logs the user out by clearing every session value, including the LoggedInUserState that
 * IsUserLoggedIn tests, then sends the browser to the login page.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class Logout : System.Web.UI.Page
{
    protected void Page_Load(object sender, EventArgs e)
    {
        eyeShareUiInfrastructure.State.LoggedInUserState loggedInUserState = 
          CommonUiInfrastructure.Helpers.SessionHelper.GetValueFromSession<eyeShareUiInfrastructure.State.LoggedInUserState>("LoggedInUserState");

        Session.Clear();
        Response.Redirect("Login.aspx");
    }
}
