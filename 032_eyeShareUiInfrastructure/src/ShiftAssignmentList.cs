/*
 * Builds the list of shift assignments for a duty and time window by joining DutyManager's duty
 * detail rows with the duty's account rows. The window bounds go out in client universal time, and
 * shift times come back converted to client local time.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.UI.WebControls;
using System.Web.UI;

using eyeShareService.DataEntities;

using eyeShareUiInfrastructure.State;
using eyeShareUiInfrastructure.Managers;

using CommonUiInfrastructure.Utilities;
using eyeShareUiInfrastructure.Utils;

public class ShiftAssignmentList
{
	public static List<ShiftAssignmentInfo> AllData(DateTime start, DateTime end, int dutyId, int level, bool includeUnsavedChanges)
	{
        EnumerableRowCollection<dsDutyData.DutyDetailsRow> dveData = eyeShareUiInfrastructure.Managers.DutyManager.Instance.GetDutyDetails(CommonUiUtilities.ConvertToClientUniversalTime(start), CommonUiUtilities.ConvertToClientUniversalTime(end), dutyId, level, includeUnsavedChanges);
        dsDutyData.AccountsDataTable accounts = DutyManager.Instance.GetAccountsDT(dutyId);
        // A group join followed by from ja in rja behaves as an inner join. A detail row whose
        // UserId matches no account Unumber is dropped, and a row with several matching accounts
        // yields one entry per account.
        var dveJAData = from r in dveData
                     join a in accounts on r.UserId equals a.Unumber into rja
                     from ja in rja
                     select new ShiftAssignmentInfo() { ID = r.ID, 
                                                        Start = CommonUiUtilities.ConvertToClientLocalTime(r.StartTime), 
                                                        End = CommonUiUtilities.ConvertToClientLocalTime(r.EndTime),
                                                        UserId = r.UserId,
                                                        UserFullname = ja.FullName,
                                                        UserPnumber2 = ja.Pnumber2,
                                                        UserHomePhoneNumber = ja.HomePhoneNumber,
                                                        UserEmployeeNumber = ja.EmployeeNumber,
                                                        UserEmail = ja.Email,
                                                        UserStringColor = ja.UserColor};
        // ToList runs the query now, so the result is a snapshot of the tables as they are read
        // here.
        return dveJAData.ToList();
	}

    public static void UpdateAppointment(int id, int dutyId, int level, DateTime start, DateTime end, DateTime newStart, DateTime newEnd, string Subject)
    {  
    }
}
