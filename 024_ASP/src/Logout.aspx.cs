/*
 * Ends the current session and redirects the user to the login page.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.SessionState;

public partial class Logout : System.Web.UI.Page, IRequiresSessionState
{
    protected void Page_Load(object sender, EventArgs e)
    {
        Session.Abandon();

        String redirectURL = "Login.aspx";
        String sessionOver = Request.QueryString["sessionover"];
        // Only the exact value "1" is passed on to the login page, so it can tell that the session
        // had expired.
        if (sessionOver != null && sessionOver.Equals("1"))
        {
            redirectURL += "?sessionover=1";
        }
        Response.Redirect(redirectURL);
    }
}
