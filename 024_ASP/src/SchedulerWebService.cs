/*
 * Script-callable scheduler operations: reading a user's site name and time zone, and copying an
 * existing appointment to a user who has nothing overlapping it. Both work on DutyManager's cached
 * duty data.
 */
using System;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.Services;
using eyeShareUiInfrastructure.State;
using eyeShareUiInfrastructure.Managers;
using eyeShareUiInfrastructure.Structs;
using eyeShareUiInfrastructure.Structs.FunctionParameters;
using eyeShareService.DataEntities;
using CommonUiInfrastructure.Utilities;
using System.Web.Script.Services;

[WebService(Namespace = "http://tempuri.org/")]
[WebServiceBinding(ConformsTo = WsiProfiles.BasicProfile1_1)]
[ScriptService]
// No GenerateScriptType for the site struct: Mono refuses it for a value type (see DutyManagementWebService).
public class SchedulerWebService : System.Web.Services.WebService
{
    private const int MAX_SITE_NAME_LENGTH = 17;


    public SchedulerWebService()
    {
    }

    /// <summary>
    /// Name and time zone stay empty unless an account matches userId (converted to int) and has a
    /// non-zero Site and a SiteStatus of 0.
    /// </summary>
    [System.Web.Services.WebMethod]
    public SiteDetails SetSiteDetails(int dutyId, string userId)
    {
        SiteDetails siteDetails;
        siteDetails.Name = string.Empty;
        siteDetails.TimeZone = string.Empty;

        dsDutyData.AccountsDataTable userDetailsDT = DutyManager.Instance.GetAccountsDT(dutyId);

        if (userDetailsDT != null)
        {
            dsDutyData.AccountsRow userDetails = userDetailsDT.FindByUnumber(CommonInfrastructure.Utilities.CommonUtilities.ConvertToTemplate<int>(userId));

            if (userDetails != null && userDetails.Site != 0 && userDetails.SiteStatus == 0)
            {
                siteDetails.Name = userDetails.SiteName;
                siteDetails.TimeZone = userDetails.ZoneTime;
            }
        }

        return siteDetails;
    }

    [WebMethod(EnableSession = true)]
    public bool AddAppointmentOnAppointment(int dutyId, int appId, int userId, int userLevel, DateTime startTime, DateTime endTime)
    {
        bool success = false;

        // Entries are loaded for two days either side of the given range, and only those are
        // checked for overlap; Single throws unless exactly one entry has appId.
        var dutyDetails = DutyManager.Instance.GetDutyDetails(startTime.AddDays(-2), endTime.AddDays(2), dutyId, userLevel, true);

        var details = from dd in dutyDetails
                      where dd.ID == appId
                      select dd;
        dsDutyData.DutyDetailsRow row = details.Single();

        DateTime start = row.StartTime;
        DateTime end = row.EndTime;

        // Overlap uses strict comparisons, so touching intervals are allowed. For example,
        // 08:00–16:00 does not clash with the user's 16:00–20:00 entry but does clash with
        // 15:00–17:00. Only entries with the same userId and userLevel count.
        var apps = from dd in dutyDetails
                   where dd.UserId == userId && dd.UserLevel == userLevel &&
                   start < dd.EndTime && end > dd.StartTime
                   select dd;

        dsDutyData.DutyDetailsRow[] appArr = apps.ToArray();
        int appNum = appArr.Length;

        if (appNum > 0)
            success = false;
        else
        {
            AddDutyDetailsRow(dutyId, userId, userLevel, start, end);
            success = true;
        }

        return success;
    }

    [WebMethod(EnableSession = true)]
    private void AddDutyDetailsRow(int dutyId, int userId, int userLevel, DateTime startDateTime, DateTime endDateTime)
    {
        DutyManager.Instance.AddDutyDetailsRow(dutyId, userLevel, startDateTime, endDateTime, userId);
    }
}
