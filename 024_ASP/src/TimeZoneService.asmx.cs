/*
 * Script-callable web service that stores the caller's time zone offset in session under
 * "TZOffset" and replies "ok"; EnableSession lets the method reach that session.
 */
using System.Web;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Web.Script.Serialization;
using System.Web.Script.Services;
using CommonUiInfrastructure.Helpers;

[ScriptService]
[WebService(Namespace = "http://tempuri.org/")]
[WebServiceBinding(ConformsTo = WsiProfiles.BasicProfile1_1)]
public class TimeZoneService : System.Web.Services.WebService
{
    public TimeZoneService()
    {
    }
    [WebMethod(EnableSession = true)]
    public string SetTimeZoneOffset(int tzOffset)
    {
        SessionHelper.SetValueToSession("TZOffset", tzOffset);
        return "ok";
    }
}
