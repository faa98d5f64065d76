using System;
using System.IO;
using System.Web;
using System.Web.SessionState;

/// <summary>
/// A site's request in the test's own process (linked into both sites' tests): the test's folder as the web
/// application's root, as xsp4 would set it, and a request with an in-process session as the current context.
/// </summary>
public static class RequestContext
{
    public static HttpContext Start(string appId, string url)
    {
        GsmDatabase.Scalar("SELECT 1");
        AppDomain.CurrentDomain.SetData(".appPath", AppDomain.CurrentDomain.BaseDirectory);
        AppDomain.CurrentDomain.SetData(".appVPath", "/");
        AppDomain.CurrentDomain.SetData(".appId", appId);
        HttpContext context = new HttpContext(new HttpRequest("", url, ""), new HttpResponse(new StringWriter()));
        SessionStateUtility.AddHttpSessionStateToContext(context, new HttpSessionStateContainer("test", new SessionStateItemCollection(),
            new HttpStaticObjectsCollection(), 20, true, HttpCookieMode.UseCookies, SessionStateMode.InProc, false));
        HttpContext.Current = context;
        return context;
    }
}
