using System;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data;
using System.Data.SqlClient;
using CommonUiInfrastructure.Utilities;
using eyeShareUiInfrastructure.Structs;
using eyeShareService.DataEntities;
using System.Linq;
using System.Collections.Generic;
using Telerik.Web.UI;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using CommonInfrastructure.Utilities;
using System.Drawing;
using System.Globalization;

using eyeShareUiInfrastructure.Managers;

/// <summary>
///  Handles the assignment of shifts to a users or duty.
/// </summary>
public partial class ShiftAssignment : System.Web.UI.UserControl
{
    /// <summary>
    /// A delegate that referers to a button event method in the Duty page.
    /// </summary>
    public delegate void ButtonEventDelegate(object from, UserControlEventArgs args);
    /// <summary>
    /// An event for the button events.
    /// </summary>
    public event ButtonEventDelegate ButtonClickEvent;
    /// <summary>
    /// A string holding the control's title.
    /// </summary>
    /// <value>
    /// A string that represents the control's title
    /// </value>
    private string title;
    /// <summary>
    /// Sets or Gets the title
    /// </summary>
    /// <value>
    /// A string that represents the control's title
    /// </value>
    public string Title
    {
        get
        {
            return this.title;
        }
        set
        {
            title = value;
        }
    }

    /// <summary>
    /// A constant Int32 value that represent the number of days in a week
    /// </summary>
    private const Int32 WEEK_DAYS = 7;

    /// <summary>
    /// Handles the load of the control.
    /// </summary>
    /// <param name="sender">The sender of an event.</param>
    /// <param name="e">Standard .Net event arguments.</param>
    protected void Page_Load(object sender, EventArgs e)
    {
    }

    protected void Page_PreRender(object sender, EventArgs e)
    {
        // Controls are reset and rebound only while the control is shown.
        if (this.Visible)
        {
            // Replaces the ASP.NET AJAX abbreviated-month lookup so it compares upper-cased month
            // names with the upper-cased input. The upper-cased array is cached on the culture
            // object on first use.
            string script =  "Sys.CultureInfo.prototype._getAbbrMonthIndex = function(value) { " +
                            "    if (!this._upperAbbrMonths) {" +
                            "         this._upperAbbrMonths = this._toUpperArray(this.dateTimeFormat.AbbreviatedMonthNames);" +
                             "    }" +
                                 "    return Array.indexOf(this._upperAbbrMonths, this._toUpper(value)); };";

            // The "fix" key with this control's type registers the script only once per request,
            // even though it is added on every visible PreRender.
            ScriptManager.RegisterStartupScript(this, this.GetType(), "fix", script, true);

            this.InitControls();
        }
    }

    /// <summary>
    /// 
    ///     This is the way to set controls values each time this user control display. 
    ///     Called by PreRender, if this control is visible.
    ///     
    /// </summary>
    private void InitControls()
    {
        // Start dates before the current moment cannot be picked. The default range is today
        // through seven days ahead.
        txtStartDate.MinDate = System.DateTime.Now;
        txtStartDate.SelectedDate = System.DateTime.Now;
        txtEndDate.SelectedDate = System.DateTime.Now.AddDays(7);


        this.PopulateUserList();
        this.CreateShiftsDataSource();
    }
    
    private void CreateShiftsDataSource()
    {
        BasePage page = this.Page as BasePage;
        // The page must derive from BasePage, otherwise page is null and reading userState throws.
        int dutyId = page.userState.CurrentDuty.DutyId;

        dsDutyData.DutyTimeFramesDataTable dtfdt = DutyManager.Instance.GetDutyTimeFramesDT(dutyId);

        var selectedDate =
        from dtfRow in dtfdt
        select new
        {
            // Frame times are shown in the client's local time as 24-hour "HH:mm".
            StartTime = CommonUiUtilities.ConvertToClientLocalTime(dtfRow.StartTime).ToString("HH:mm"),
            EndTime = CommonUiUtilities.ConvertToClientLocalTime(dtfRow.EndTime).ToString("HH:mm"),
            TimeFrameIndex = dtfRow.TimeFrameIndex

        };
        
        // Item order here defines the shift index later read back by GetCheckedShifts.
        this.repShifts.DataSource = selectedDate;
        this.repShifts.DataBind();

    }
    /// <summary>
    /// 
    ///     This method populate the User list drop down with all users that has been given permission for a duty.
    ///  
    /// </summary>
    private void PopulateUserList()
    {
        BasePage page = this.Page as BasePage;
        int dutyId = page.userState.CurrentDuty.DutyId;

        this.ddlUsers.Items.Clear();
        ListItem item = new ListItem();
        item.Text = "Select User";
        // Value "-1" marks the placeholder entry and is not a user number.
        item.Value = "-1";
        this.ddlUsers.Items.Add(item);

        dsDutyData.AccountsDataTable dutyAcc = DutyManager.Instance.GetAccountsDT(dutyId);
        dsDutyData.Duty_UsersDataTable dutyUsers = DutyManager.Instance.GetDuty_UsersDT(dutyId);


        // Only accounts that are also duty users, and that are not deleted on either side, are
        // listed.
        var q1 = from DutyAccounts in dutyAcc
                 join users in dutyUsers on DutyAccounts.Unumber equals users.UserId
                 where users.Deleted == 0 && DutyAccounts.Deleted == 0
                 select new { DutyAccounts };

        // The query is materialised once before the list is filled.
        var q2 = from result in q1.ToArray()
                 select result.DutyAccounts;


        foreach (var item2 in q2)
        {
            item = new ListItem();
            item.Text = String.Format("{0} {1}", item2.FName, item2.LName);
            item.Value = item2.Unumber.ToString();
            System.Drawing.Color c = GetUserColor(item2.UserColor);
            // ToArgb gives AARRGGBB and "X8" keeps leading zeros. Substring(2, 6) drops the alpha
            // pair, so 255,0,128 becomes "FFFF0080" and then "FF0080".
            item.Attributes["Style"] = String.Format("color:#{0}", c.ToArgb().ToString("X8").Substring(2, 6));
            ddlUsers.Items.Add(item);
        }

        // No item is preselected on load.
        ddlUsers.SelectedIndex = -1;

    }

    /// <summary>
    /// Converts a string containing id's red,green,blue value separated by commas to a System.Drawing.Color object
    /// </summary>
    /// <param name="userColor">A string containing id's red,green,blue value</param>
    /// <returns></returns>
    private Color GetUserColor(string userColor)
    {
        Int32 r = 0;
        Int32 g = 0;
        Int32 b = 0;

        if (!string.IsNullOrEmpty(userColor))
        {
            string[] colorValues = userColor.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);

            // Only a value with exactly three comma-separated parts is used. Anything else leaves
            // the colour black.
            if (colorValues.Length == 3)
            {
                r = CommonUtilities.ParseInt32(colorValues[0], 0);
                g = CommonUtilities.ParseInt32(colorValues[1], 0);
                b = CommonUtilities.ParseInt32(colorValues[2], 0);
            }
        }

        // Parts that fail to parse fall back to 0. Color.FromArgb throws ArgumentException for a
        // component outside 0 to 255.
        return System.Drawing.Color.FromArgb(r, g, b);
    }
    /// <summary>
    /// Handles the event of a press on the Ok button.
    /// <remarks>
    ///     Adds or removes the selected shifts of the selected user and level in the selected period.
    ///     Shift time frames can overlap, so conflicting shifts are resolved before new shifts are added.
    /// </remarks>
    /// </summary>
    protected void btnOk_Click(object sender, EventArgs e)
    {


        BasePage page = this.Page as BasePage;

        int dutyId = page.userState.CurrentDuty.DutyId;


        dsDutyData.DutyTimeFramesDataTable dtfdt = DutyManager.Instance.GetDutyTimeFramesDT(dutyId);

        // With the placeholder still selected, this yields -1.
        int usrSel = CommonUtilities.ConvertToTemplate<int>(this.ddlUsers.SelectedValue);

        int levelSel = CommonUtilities.ConvertToTemplate<int>(this.ddlUserLevel.SelectedValue);

        // The time of day is dropped so that each bound is the selected calendar day at midnight.
        DateTime startSelectedDate = new DateTime(txtStartDate.SelectedDate.Value.Year,
                                                  txtStartDate.SelectedDate.Value.Month,
                                                  txtStartDate.SelectedDate.Value.Day,
                                                  0, 0, 0);
        DateTime endSelectedDate = new DateTime(txtEndDate.SelectedDate.Value.Year,
                                                txtEndDate.SelectedDate.Value.Month,
                                                txtEndDate.SelectedDate.Value.Day,
                                                0, 0, 0);

        // The first time frame gives the hour and minute at which a shift day starts.
        DateTime[] timeFrames = ShiftsManager.GetTimeFramesArray(dtfdt);

        // The hour of the day in which a shift starts
        DateTime dtFrom = CommonUiUtilities.ToClientLocalTime(timeFrames[0]);

        // Calculates the start date of the first relevant shift.
        DateTime startTime = CommonUiUtilities.ToClientUniversalTime(new DateTime(startSelectedDate.Year, startSelectedDate.Month, startSelectedDate.Day, dtFrom.Hour, dtFrom.Minute, 0));

        // Calculates the start date of the first relevant shift at the selected end day.
        DateTime endTime = (new DateTime(endSelectedDate.Year, endSelectedDate.Month, endSelectedDate.Day, dtFrom.Hour, dtFrom.Minute, 0));

        // The period ends when the first shift of the next day starts
        DateTime lastEndTime = endTime.AddDays(1);

        // The last second of the selected period
        DateTime endTimeLastSecond = CommonUiUtilities.ToClientUniversalTime(lastEndTime.AddSeconds(-1));



        // Checking that the start date of the search is before the end date.
        if (DateTime.Compare(startTime, endTimeLastSecond) <= 0)
        {
            // An array of the shifs that were selected to be changed (deleted/added).
            IEnumerable<int> checkedShiftsIdx = this.GetCheckedShifts();

            // An array of the days of the week that were selected to be changed (deleted/added).
            IEnumerable<DayOfWeek> checkedDaysIdx = this.GetCheckedDays();

            // Bulding an array of all possible shifts in the user preiod
            Shift[] shifts = ShiftsManager.GetShiftsFromTimeFrame(startTime, endTimeLastSecond, timeFrames);


            // Filter selected shifts from al lshifts
            IEnumerable<Shift> shiftsSelected = from s in shifts
                                                where (s.EndTime >= DateTime.UtcNow &&
                                                       checkedShiftsIdx.Select(idx => idx).Contains(s.ShiftIdx)) &&
                                                      checkedDaysIdx.Select(dayIdx => dayIdx).Contains(CommonUiUtilities.ConvertToClientLocalTime(s.StartTime).DayOfWeek)
                                                select s;

            // This is a snapshot of existing details in the whole period, loaded before any
            // change. Conflicts for every selected shift are looked up in it. It is reloaded after
            // each shift is added, but rows deleted in the removal loop are not reflected in it.
            dsDutyData.DutyDetailsDataTable tempConflictRowsTable = new dsDutyData.DutyDetailsDataTable();
            (DutyManager.Instance.GetDutyDetails(startTime, endTimeLastSecond, dutyId, levelSel, true)).CopyToDataTable(tempConflictRowsTable, LoadOption.PreserveChanges);

            // Any action value other than "add" is handled as a removal.
            if (this.rblActionType.SelectedValue == "add")
            {

                // shiftsSelected is evaluated lazily here. It keeps only shifts that have not yet
                // ended in UTC, whose index is checked and whose client-local start falls on a
                // checked weekday.
                foreach (Shift s in shiftsSelected)
                {
                    // Get conflicts
                    var ConflictingShifts = ShiftsManager.GetConflictingRows(s.StartTime, s.EndTime, usrSel, levelSel, dutyId,int.MaxValue, tempConflictRowsTable);

                    var cs = from datarow in ConflictingShifts
                             select new Shift (datarow.StartTime, datarow.EndTime); 

                    // Conflicts are sorted by start time before being passed to ResolveConflict,
                    // which returns the pieces of the new shift to store.
                    IOrderedEnumerable<Shift> conflicts  = cs.OrderBy(x=>x.StartTime);

                    List<Shift> newShifts = ShiftsManager.ResolveConflict(s, conflicts);
                    foreach (Shift ns in newShifts)
                    {
                        DutyManager.Instance.AddDutyDetailsRow(dutyId, levelSel, ns.StartTime, ns.EndTime, usrSel);
                    }

                    tempConflictRowsTable.Clear();
                    (DutyManager.Instance.GetDutyDetails(startTime, endTimeLastSecond, dutyId, levelSel, true)).CopyToDataTable(tempConflictRowsTable, LoadOption.PreserveChanges);

                }
            }
            else
            {
                foreach (Shift s in shiftsSelected)
                {
                    dsDutyData.DutyDetailsRow[] rowsToDelete = ShiftsManager.GetConflictingRows(s.StartTime, s.EndTime, usrSel, levelSel, dutyId, int.MaxValue, tempConflictRowsTable);
                    // Only rows that start after the current UTC time are deleted. Running or past
                    // assignments overlapping the shift are kept.
                    foreach (var row in rowsToDelete)
                        if(row.StartTime > System.DateTime.UtcNow)
                            DutyManager.Instance.DeleteDutyDetailRow(row, dutyId);
                }
            

            }
        }
        // The event is raised even when the date range is empty and nothing was changed, so the
        // host page always receives the button's ID.
        UserControlEventArgs eventArgs = new UserControlEventArgs(this.btnOk.ID, null);
        this.OnUserControlButtonClicked(eventArgs);
    }
    /// <summary>
    /// Handles the event of a press on the Cancel button.
    /// </summary> 
    protected void btnCancel_Click(object sender, EventArgs e)
    {
        this.CleanControls();
        UserControlEventArgs eventArgs = new UserControlEventArgs(this.btnCancel.ID, null);
        this.OnUserControlButtonClicked(eventArgs);
    }

    /// <summary>
    /// Returns the days of the week that are checked.
    /// </summary>
    /// <returns></returns>
    private IEnumerable<DayOfWeek> GetCheckedDays()
    {
       
        foreach (ListItem day in this.cblDaysOfWeek.Items)
        {
            if (day.Selected == true)
                yield return (DayOfWeek)int.Parse(day.Value);
        }        
        
    }
    private IEnumerable<int> GetCheckedShifts()
    {
        // The repeater row index is returned as the shift index and compared with Shift.ShiftIdx.
        // Rows must therefore stay bound in the same order as the time frames returned for the
        // duty.
        for (int idx = 0; idx < repShifts.Items.Count; ++idx)
        {
            CheckBox c = repShifts.Items[idx].FindControl("chkShiftInclude") as CheckBox;
            // A missing checkbox counts as unchecked.
            if (c != null && c.Checked)
                yield return idx;
        }

    }

    protected void OnUserControlButtonClicked(UserControlEventArgs args)
    {
        if (ButtonClickEvent != null)
        {
            ButtonClickEvent(this, args);
        }
    }

    /// <summary>
    /// Cleans all controls that you decided to clean
    /// </summary>
    public void CleanControls()
    {

        // Index 0 is the "Select User" placeholder once the list has been populated.
        if (ddlUsers.Items.Count > 0)
            ddlUsers.SelectedIndex = 0;

        if (ddlUserLevel.Items.Count > 0)
            ddlUserLevel.SelectedIndex = 0;
        
        txtStartDate.MinDate = System.DateTime.Now;
        txtStartDate.SelectedDate = System.DateTime.Now;
        txtEndDate.SelectedDate = System.DateTime.Now.AddDays(7);

        foreach (ListItem day in cblDaysOfWeek.Items)
        {
            day.Selected = true;
        }

        // Index 0 of the action list becomes the default action after cleaning.
        this.rblActionType.SelectedIndex = 0;
    }

    /// <summary>
    /// Represents the ASP.NET profile properties for the current request.
    /// </summary>
    /// <value>
    /// The current profile - returned as <see cref="System.Web.Profile.DefaultProfile"/> object.
    /// </value>
    protected System.Web.Profile.DefaultProfile Profile
    {
        get
        {
            return (System.Web.Profile.DefaultProfile)Context.Profile;
        }

    }
    /// <summary>
    /// Gets the ASP.NET implementation of the file.global.asax
    /// </summary>
    /// <value>
    /// Object global_asax that inherits from <see cref="System.Web.HttpApplication"/> 
    /// </value>
    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return (ASP.global_asax)Context.ApplicationInstance;
        }

    }

    
}
