/*
 * Handles unhandled application errors by logging the innermost exception's message, source,
 * target site and stack trace through the Enterprise Library logger under the "Exception"
 * category, then moving the request to the error page. Exceptions whose message mentions an
 * invalid web resource are skipped. The other application and session events do nothing.
 */
using System;
using System.Diagnostics;
using System.Web;
using System.Web.Security;
using Microsoft.Practices.EnterpriseLibrary.Logging;

namespace ASP
{
    public class global_asax : System.Web.HttpApplication
    {
        void Application_Start(object sender, EventArgs e)
        {
        }

        void Application_End(object sender, EventArgs e)
        {
        }

        void Application_Error(object sender, EventArgs e)
        {
            Exception exh = Server.GetLastError().GetBaseException();

            if (!exh.Message.Contains("invalid webresource"))
            {
                string exMessage = exh.Message + "\nSOURCE: " + exh.Source + "\nTARGETSITE: " +
                                   exh.TargetSite + "\nSTACKTRACE: " +
                                   exh.StackTrace;
                Logger.Write(exMessage, "Exception");
                // Server.Transfer runs the error page on the server within the same request, so
                // the browser keeps the original URL.
                Server.Transfer("~/Pages/Error.aspx");
            }
        }

        void Session_Start(object sender, EventArgs e)
        {
        }

        void Session_End(object sender, EventArgs e)
        {
        }
    }
}
