/*
 * Serves script calls from the duty management page, made by a manager of the duty currently
 * selected in the session. There are two calls: one looks up users by partial name, and one saves
 * the duty's site, follow-the-sun flag, time frames and scheduler list. Both read
 * LoggedInUserState from session and reject the call unless a duty is selected and the permission
 * is Manager. The save first turns the client's time frames into shifts and checks that they cover
 * one 24-hour span. It then rewrites the time-frame and user tables held by DutyManager, and
 * persists and reloads them. Removing a scheduler also deletes that user's future assignments,
 * both stored and unsaved.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Web;
using System.Web.Services;
using System.Web.Script.Services;
using System.Data;
using CommonUiInfrastructure.Helpers;
using CommonUiInfrastructure.Utilities;
using CommonInfrastructure.Enums;
using ServicesGateway;
using eyeShareUiInfrastructure.State;
using eyeShareUiInfrastructure.Structs;
using eyeShareUiInfrastructure.Structs.FunctionParameters;
using eyeShareService.DataEntities;
using eyeShareUiInfrastructure.Managers;

[WebService(Namespace = "http://tempuri.org/")]
[WebServiceBinding(ConformsTo = WsiProfiles.BasicProfile1_1)]
[System.Web.Script.Services.ScriptService]
// No GenerateScriptType for the duty's structs: Mono's script service refuses it for a value type and then
// answers no call; the client script builds their JSON itself.
public class DutyManagementWebService : System.Web.Services.WebService
{
    public DutyManagementWebService()
    {
    }

    [WebMethod(EnableSession=true)]
    public List<Item> GetUsersList(String partialName, String existedUsersIds) // Called while user type on the drop-down box
    {
        Item item;
        eyeShareUiInfrastructure.State.LoggedInUserState userState = SessionHelper.GetValueFromSession<LoggedInUserState>("LoggedInUserState");

        // Needs session state with a selected duty (a non-negative id) and Manager permission on
        // it; any other caller gets an exception, not an empty list.
        if (userState == null || userState.CurrLoggedInDuty < 0 || userState.CurrPermissionOnDuty != PermissionLevel.Manager)
            throw new Exception("Invalid request, no valid permissions");

        int dutyId = userState.CurrLoggedInDuty;
        List<Item> usersList = new List<Item>();

        // An empty search text returns an empty list without querying the gateway.
        if (!String.IsNullOrEmpty(partialName))
        {
            dsDutyData.AccountsDataTable usersDT = eyeShareServiceGateway.GetUsersListByName(partialName, dutyId);

            if (usersDT != null && usersDT.Count > 0)
            {
                StringBuilder filter = new StringBuilder();

                // existedUsersIds holds comma-separated ids already shown on the client, and
                // tokens that do not parse as integers are dropped. For example, "3, x,7" yields a
                // filter of the form "<Unumber column> not in (3,7)". With no valid id the filter
                // stays empty, and Select returns every current row.
                if (!String.IsNullOrEmpty(existedUsersIds))
                {
                    List<int> validIds = new List<int>();
                    foreach (string id in existedUsersIds.Split(','))
                    {
                        int parsedId;
                        if (Int32.TryParse(id.Trim(), out parsedId))
                            validIds.Add(parsedId);
                    }

                    if (validIds.Count > 0)
                        filter.AppendFormat("{0} not in ({1})", usersDT.UnumberColumn.ColumnName, String.Join(",", validIds));
                }

                DataRow[] rows = usersDT.Select(filter.ToString(), "", DataViewRowState.CurrentRows);

                for (int i = 0; i < rows.Length; i++)
                {
                    item = new Item();
                    // Each item shows "FullName (Uname)" and carries the user number as its value.
                    item.Text = String.Format("{0} ({1})", rows[i]["FullName"].ToString(), rows[i]["Uname"].ToString());
                    item.Value = rows[i]["Unumber"].ToString();
                    usersList.Add(item);
                }
            }
        }

        return usersList;
    }
    
    [WebMethod(EnableSession = true)]
    public Item UpdateDutyData(DutyDetails dutyData)
    {
        eyeShareUiInfrastructure.State.LoggedInUserState userState = SessionHelper.GetValueFromSession<LoggedInUserState>("LoggedInUserState");

        if (userState == null || userState.CurrLoggedInDuty < 0 || userState.CurrPermissionOnDuty != PermissionLevel.Manager)
            throw new Exception("Invalid request, no valid permissions");

        int dutyId = userState.CurrLoggedInDuty;
        // The duty row is edited in the table DutyManager holds for this duty; nothing reaches
        // storage until the Save calls below.
        dsDutyData.DutyDataTable dutyDT = DutyManager.Instance.GetDutyDT(dutyId);

        if (dutyDT != null && dutyDT.Count > 0)
        {
            List<Shift> shifts;
            dsDutyData.DutyRow duty = dutyDT[0];

            duty.Site = dutyData.Site;
            duty.FollowTheSun = dutyData.FollowTheSun;

            // Parse errors become an "err" item for the client: FormatException for non-numeric
            // text and MissingFieldException for an empty hour; any other exception propagates.
            try
            {
                shifts = GetShifts(dutyData.TimeFrames);
            }
            catch (Exception ex)
            {
                if(ex is FormatException)
                    return new Item("err", "Time frame hour contains illegal characters");
                if(ex is MissingFieldException)
                    return new Item("err", "Time frame hour is empty");
                throw;
            }

            duty.DutyTimeFramesNumber = shifts.Count;                        

            // Time frames are validated before the user and time-frame tables are touched, so a
            // rejected request leaves those two tables unchanged.
            bool isTimeFramesValid = ValidateTimeFrames(shifts);

            if(!isTimeFramesValid)
                return new Item("err", "Shift should cover exactly 24 hours");

            dsDutyData.Duty_UsersDataTable dutyUsersDT = DutyManager.Instance.GetDuty_UsersDT(dutyId);

            dsDutyData.DutyTimeFramesDataTable dutyTimeFramesDT =  DutyManager.Instance.GetDutyTimeFramesDT(dutyId);

            UpdateDutyTimeFrames(dutyId, dutyTimeFramesDT, shifts);       // Update with the current values from the client
            UpdateDutyUsersTable(dutyId, dutyUsersDT, dutyData.Users);    // Update with the current values from the client

            // Saves the duty row, then users, then time frames, and then reloads every duty table
            // except group notes; the mask clears only the GROUP_NOTES_TABLE flag from
            // ALL_DUTY_TABLES.
            DutyManager.Instance.SaveDutyData(dutyId);
            DutyManager.Instance.SaveDutyUsers(dutyId);
            DutyManager.Instance.SaveDutyTimeFrames(dutyId);

            DutyManager.Instance.RefreshDutyTables(dutyId, TableTypes.ALL_DUTY_TABLES & (~TableTypes.GROUP_NOTES_TABLE));
        }

        // The "ok" item is also returned when no duty row was found for the id.
        return new Item("ok", "");
    }

    /// <summary>
    /// Turns the time frames into consecutive DateTime intervals on a fixed base date, 2000 years
    /// after DateTime's minimum. Each hour and minute string is parsed as a double, and the two are
    /// summed into a number of hours added to the running day tmpDt. When a frame ends at or before
    /// its start, tmpDt moves one day forward and stays there for later frames. Example: 8–16, 16–0
    /// and 0–8 give day0 08:00–16:00, day0 16:00–day1 00:00 and day1 00:00–08:00.
    /// </summary>
    private static List<Shift> GetShifts(TimeFrame[] timeFrames)
    {
        List<Shift> shifts = new List<Shift>();

        DateTime StartDate = new DateTime(0);
        DateTime tmpDt = StartDate.AddYears(2000);

        for (int i = 0; i < timeFrames.Length; i++)
        {
            string startHour = timeFrames[i].StartTimeHour, startMinute = timeFrames[i].StartTimeMinute;
            string endHour = timeFrames[i].EndTimeHour, endMinute = timeFrames[i].EndTimeMinute;

            double startHourMin, endHourMin;
            try
            {
                startHourMin = Double.Parse(startHour) + Double.Parse(startMinute);
                endHourMin = Double.Parse(endHour) + Double.Parse(endMinute);
            }
            catch(FormatException ex)
            {
                // An empty start or end hour is reported as MissingFieldException so the caller
                // can tell it apart from illegal characters; any other parse failure rethrows the
                // FormatException.
                if (String.IsNullOrEmpty(startHour) || String.IsNullOrEmpty(endHour))
                    throw new MissingFieldException();
                else
                    throw ex;
            }

            // tmpDt is always a midnight, so this copies the current day and then adds the start
            // as hours.
            DateTime DtStartTime = DateTime.Parse(tmpDt.ToString());
            DtStartTime = DtStartTime.AddHours(startHourMin); //set the time

            if (endHourMin <= startHourMin)
            {
                tmpDt = tmpDt.AddDays(1);
            }

            DateTime DtEndDate = DateTime.Parse(tmpDt.ToString());
            DtEndDate = DtEndDate.AddHours(endHourMin);     //set the time

            shifts.Add(new Shift(DtStartTime, DtEndDate));
        }

        return shifts;
    }

    /// <summary>
    /// Replaces all time-frame rows of the duty by marking the existing rows deleted and adding one
    /// new row per shift. New rows get TimeFrameIndex 0, 1, 2… in list order, with times converted
    /// by ToClientUniversalTime. The changes stay in the table until SaveDutyTimeFrames runs.
    /// </summary>
    private void UpdateDutyTimeFrames(int dutyId, dsDutyData.DutyTimeFramesDataTable dutyTimeFramesDT, List<Shift> shifts)
    {
        // Delete the current rows of Duty Time Frames
        for (int i = 0; i < dutyTimeFramesDT.Count; i++)
            dutyTimeFramesDT[i].Delete();

        int counter = 0;
        foreach (Shift shift in shifts)
        {
            dsDutyData.DutyTimeFramesRow dutyTimeFramesRow = dutyTimeFramesDT.NewDutyTimeFramesRow();
            dutyTimeFramesRow.DutyId = dutyId;
            dutyTimeFramesRow.TimeFrameIndex = counter;
            dutyTimeFramesRow.StartTime = shift.StartTime.ToClientUniversalTime();
            dutyTimeFramesRow.EndTime = shift.EndTime.ToClientUniversalTime();
            counter++;
            dutyTimeFramesDT.AddDutyTimeFramesRow(dutyTimeFramesRow);
        }
    }

    /// <summary>
    /// Reconciles the duty's user rows with the submitted list through three deferred queries, each
    /// evaluated when its loop runs. Active schedulers missing from the list are soft-deleted
    /// (Deleted = 1) and lose their future assignments. Soft-deleted rows whose user is in the list
    /// are restored as schedulers, whatever their earlier permission. Submitted users with no row
    /// get a new scheduler row, while active rows of other permission levels are left alone.
    /// </summary>
    private void UpdateDutyUsersTable(int dutyId, dsDutyData.Duty_UsersDataTable dutyUsersDT, User[] UsersList)
    {
        var scheduleUsers = from u in dutyUsersDT where u.PermissionId == (int)PermissionLevel.Scheduler && u.Deleted == 0 
                            && !UsersList.Select(id => id.Id).Contains(u.UserId)
                            select u;

        var managerUsers = from u in dutyUsersDT where u.Deleted == 1 
                           && UsersList.Select(id => id.Id).Contains(u.UserId)
                           select u;
       
        // This query runs lazily inside the last loop, so each user is checked against the table
        // after earlier additions, and an id repeated in the list gets only one row.
        var newSchedulerUsers = UsersList.Where(u => !(from dutyUserRow in dutyUsersDT select dutyUserRow.UserId).Contains(u.Id));
 
        int deletedCount = 0;

        foreach (dsDutyData.Duty_UsersRow user in scheduleUsers)
        {
            user.Deleted = 1;
            // Stored assignments from now on are deleted through the gateway, and matching pending
            // rows in the unsaved changes are dropped as well; the summed count decides whether
            // the cached duty details are cleared.
            deletedCount += eyeShareServiceGateway.DeleteAllFutureAssignments(dutyId, user.UserId, DateTime.UtcNow);
            DeleteFutureUserAssignmentsFromUnsavedData(dutyId, user.UserId);
        }

        if (deletedCount > 0)
            DutyManager.Instance.ClearDutyDetailsFromCache(dutyId);

        foreach (dsDutyData.Duty_UsersRow user in managerUsers)
        {
            user.Deleted = 0;
            user.PermissionId = (int)PermissionLevel.Scheduler;
        }

        foreach (User user in newSchedulerUsers)
        {
            dsDutyData.Duty_UsersRow newScheduler = dutyUsersDT.NewDuty_UsersRow();
            newScheduler.DutyId = dutyId;
            newScheduler.UserId = user.Id;
            newScheduler.PermissionId = (int)PermissionLevel.Scheduler;
            newScheduler.Deleted = 0;
            dutyUsersDT.AddDuty_UsersRow(newScheduler);
        }
    }

    /// <summary>
    /// Removes every non-deleted row of this user that starts after the current UTC time from the
    /// duty entry's pending changes.
    /// </summary>
    private void DeleteFutureUserAssignmentsFromUnsavedData(int dutyId, int userId)
    {
        DutyEntry dutyEntry = DutyManager.Instance.GetDutyEntry(dutyId);
        var users = from r in dutyEntry.dutyDetailsChanges
                    where r.RowState != DataRowState.Deleted
                          && r.UserId == userId 
                          && r.StartTime > DateTime.UtcNow
                    select r;

        // Can't call removeDutyDetailsRow on a query so I store the results in an array
        dsDutyData.DutyDetailsRow[] detailsRows = users.ToArray();

        for (int i = 0; i < detailsRows.Length; i++)
            dutyEntry.dutyDetailsChanges.RemoveDutyDetailsRow(detailsRows[i]);
    }

    /// <summary>
    /// Joins the users' ids with commas, so ids 4, 9 and 12 give "4,9,12"; an empty array gives an
    /// empty string.
    /// </summary>
    private string BuildExistedUserIdList(User[] usersList)
    {
        StringBuilder existedUserIds = new StringBuilder();

        if (usersList.Length > 0)
        {
            for (int i = 0; i < usersList.Length - 1; i++)
            {
                existedUserIds.AppendFormat("{0},", usersList[i].Id);
            }
            existedUserIds.Append(usersList[usersList.Length - 1].Id);
        }

        return existedUserIds.ToString();
    }

    /// <summary>
    /// Shifts are valid only if their durations sum to exactly 24 hours and the span from the first
    /// start to the last end is also exactly 24 hours, so a gap or an overlap alone fails. Example:
    /// 08–16, 16–24 and next-day 00–08 sum to 24 and span day0 08:00 to day1 08:00, which is valid.
    /// An empty list sums to zero and is invalid before the array is indexed.
    /// </summary>
    private bool ValidateTimeFrames(List<Shift> shifts)
    {
        bool isValid = false;

        Shift[] shiftsArr = shifts.ToArray();

        TimeSpan totalHours = TimeSpan.Zero;

        for (int i = 0; i < shiftsArr.Length; i++)
        {
            totalHours += (shiftsArr[i].EndTime - shiftsArr[i].StartTime);
        }

        if (totalHours.TotalHours == 24)
        {
            TimeSpan totalOverlap = shiftsArr[shiftsArr.Length - 1].EndTime - shiftsArr[0].StartTime;
            if (totalOverlap.TotalHours == 24)
                isValid = true;                
        }

        return isValid;
    }

    /// <summary>
    /// Returns comma-separated user ids of Duty_Users rows for the first duty row's Dnumber that
    /// have Deleted = 1 and were modified since changes were last accepted (ModifiedCurrent); with
    /// none it returns an empty string.
    /// </summary>
    private string GetCurrentDeletedUsers(dsDutyData dsDuty)
    {
        StringBuilder existedUserIds = new StringBuilder();
        string filterDelUsers = String.Format("{0} = {1} and {2} = 1",
                                             dsDuty.Duty_Users.DutyIdColumn.ColumnName, dsDuty.Duty[0].Dnumber,
                                             dsDuty.Duty_Users.DeletedColumn.ColumnName);
        dsDutyData.Duty_UsersRow[] deletedDutyUsersRows = dsDuty.Duty_Users.Select(filterDelUsers, "", DataViewRowState.ModifiedCurrent) as dsDutyData.Duty_UsersRow[];

        if (deletedDutyUsersRows != null && deletedDutyUsersRows.Length > 0)
        {
            for (int i = 0; i < deletedDutyUsersRows.Length - 1; i++)
            {
                existedUserIds.AppendFormat("{0},", deletedDutyUsersRows[i].UserId);
            }
            existedUserIds.Append(deletedDutyUsersRows[deletedDutyUsersRows.Length - 1].UserId);
        }

        return existedUserIds.ToString();
    }
}
