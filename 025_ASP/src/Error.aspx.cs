using System;
using System.Web.UI;
using System.Web.SessionState;

/// <summary>
/// handles general errors that might occur in application
/// </summary>
public class Pages_Error : System.Web.UI.Page, System.Web.SessionState.IRequiresSessionState
{
    protected System.Web.UI.HtmlControls.HtmlForm form1;

    /// <summary>
    /// display error message that caused the error
    /// </summary>
    public string ErrorMessage { get; set; }

    protected void Page_Load(object sender, EventArgs e)
    {
        try
        {
            // get the last error that the error.aspx.cs code got
            Exception objErr = Server.GetLastError();
            // Order matters: a server error wins, then a stored initialisation message, then a
            // generic text.
            if (objErr != null)
            {
                // get the most detailed exception that occurred
                Exception objBaseException = objErr.GetBaseException();
                // GetBaseException walks down to the innermost exception, so its message is shown
                // rather than a wrapper's.
                if (objBaseException != null)
                {
                    // set the error message that we are going to display to most detailed
                    // exception that occured
                    ErrorMessage = objBaseException.Message;
                }
            }
            else if (Application["InitErrorMessage"] != null)
            {
                ErrorMessage = Application["InitErrorMessage"].ToString();
                // Cleared after reading so the initialisation message is shown only once.
                Application["InitErrorMessage"] = null;
            }           
            else
            {
                // Shown when the page is opened with neither a server error nor a stored message.
                ErrorMessage = "Unknown Error";
            }
        }
        catch (Exception)
        {
        }
    }
}
