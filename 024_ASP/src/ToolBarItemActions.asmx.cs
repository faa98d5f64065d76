/*
 * Script-callable web service whose one method removes the "DutyDataSet" entry from the caller's
 * session; EnableSession is what lets the call reach that session.
 */
using CommonUiInfrastructure.Helpers;
using System.Web;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Web.Script.Serialization;
using System.Web.Script.Services;

[WebService(Namespace = "http://tempuri.org/")]
[WebServiceBinding(ConformsTo = WsiProfiles.BasicProfile1_1)]
[ScriptService]
public class ToolBarItemActionWebService : System.Web.Services.WebService
{
    public ToolBarItemActionWebService()
    {
    }
    [WebMethod(EnableSession = true)]
    public void DeleteDutyData()
    {
        SessionHelper.RemoveValueFromSession("DutyDataSet");
    }
}
