/*
 * Sets ErrorMessage for the error page from one of three sources, in order: the root cause of the
 * server's last error, then a one-time startup message kept in application state, then a generic
 * text.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.SessionState;

public partial class Pages_Error : System.Web.UI.Page, IRequiresSessionState
{
    public string ErrorMessage { get; set; }

    protected void Page_Load(object sender, EventArgs e)
    {
        try
        {
            System.Exception lastException = Server.GetLastError();
            if (lastException != null)
            {
                // GetBaseException walks the inner exceptions down to the innermost one, so the
                // page shows the first cause rather than the wrapper's message.
                var errorException = lastException.GetBaseException();
                if (errorException != null)
                {
                    ErrorMessage = errorException.Message;
                }
            }
            else if(Application["InitErrorMessage"] != null)
            {
                ErrorMessage = Application["InitErrorMessage"].ToString();
                // Clearing the entry means the startup message is shown only once, and later
                // visits fall through to the generic text.
                Application["InitErrorMessage"] = null;
            }
            else
            {
                ErrorMessage = "Unknown Error";
            }
        }
        catch (Exception)
        {
        }
    }
}
