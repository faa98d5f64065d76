/*
 * Renders a user control to HTML for script callers. The control at ctlPath is put in a form on a
 * throwaway page, which is executed into a string writer. Exceptions during execution are ignored,
 * and whatever output was written is kept.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.Services;
using System.IO;

[System.Web.Script.Services.ScriptService]
[WebService(Namespace = "http://tempuri.org/")]
[WebServiceBinding(ConformsTo = WsiProfiles.BasicProfile1_1)]
public class PageLoaderService : System.Web.Services.WebService
{
    public PageLoaderService() {
    }
    
    [WebMethod]
    public string LoadControl(string ctlPath)
    {
        Page pageHolder = new Page();
        HtmlForm form = new HtmlForm();
        UserControl ctl = (UserControl)pageHolder.LoadControl(ctlPath);
        form.Controls.Add(ctl);
        pageHolder.Controls.Add(form);
        StringWriter writer = new StringWriter();
        try
        {
            HttpContext.Current.Server.Execute(pageHolder, writer, false);
        }
        catch (Exception)
        {
        }
        string output = writer.ToString();
        // Keeps the text from the first "<div>" up to, but not including, the first "</form>"
        // after it, dropping the page and form wrapper.
        output = output.Substring(output.IndexOf("<div>"));
        output = output.Substring(0, output.IndexOf("</form>"));
        return output;
    }
}
