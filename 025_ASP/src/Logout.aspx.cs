using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Web.SessionState;

/// <summary>
/// Handles user log out, clears the session and redirect the user to login page, if he is not timing out
/// </summary>
public class Logout : System.Web.UI.Page, System.Web.SessionState.IRequiresSessionState
{
    protected System.Web.UI.ScriptManager ScriptManager1;
    protected System.Web.UI.HtmlControls.HtmlForm form1;

    protected void Page_Load(object sender, EventArgs e)
    {
        string RedirectTarget;
        string SessionOver;

        // clear all session data stored for user
        Session.Abandon();

        // check if the request comes as a result of session being over
        // if not the Redirect is to login page if session over then it will add query with
        // a std variable to redirect to a particular page depending on the module it began
        RedirectTarget = "Login.aspx";
        SessionOver = Request.QueryString["sessionover"];

        // Only the exact value "1" carries the timeout flag forward. Any other value, or none,
        // leads to a plain login.
        if (SessionOver != null && SessionOver.Equals("1") == true)
        {
            // The flag is passed on so the login page can show its session-timeout message.
            RedirectTarget = RedirectTarget + "?sessionover=" + "1";
        }

        // redirect to login
        Response.Redirect(RedirectTarget);
    }
}
