/*
 * Shows a duty's shift assignments in a scheduler with day, week and month views, a side calendar
 * that tracks the visible range, and a dropdown of the duty's users. Page_Init installs the
 * appointment template and loads the selected-shift state. Page_Load reads the current duty, user
 * level and permission from the hosting BasePage and loads the duty's time frames. Page_PreRender
 * rebuilds the user list, the calendar selection and the read-only mode. Managers may insert, drag
 * and delete shifts: each change is checked against past times and same-user conflicts, written
 * through DutyManager, and then the scheduler's own insert or update is cancelled and the
 * scheduler is rebound, while a per-request map from appointment ID to ShiftAssignmentInfo, filled
 * during binding, feeds the template and the update handler.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using System.Configuration;
using System.Collections;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using eyeShareService.DataEntities;
using eyeShareUiInfrastructure.Managers;
using eyeShareUiInfrastructure.State;
using CommonUiInfrastructure.Utilities;
using CommonUiInfrastructure.Helpers;
using CommonInfrastructure.Utilities;
using CommonInfrastructure.Enums;
using static Syncfusion.Web.UI.WebControls.Tools.ToolBarControl;
using System.Drawing;

using eyeShareUiInfrastructure.Structs;
using Telerik.Web.UI;

public partial class ShiftScheduling : System.Web.UI.UserControl
{
    #region Consts
    /// <summary>
    /// Longest user name shown in the dropdown. Longer names are cut to this many characters plus
    /// "...", while the full name stays in the item's title attribute; a 20-character name shows as
    /// its first 15 characters followed by "...".
    /// </summary>
    private const int MAX_FULL_NAME_SIZE = 15;
    #endregion


    #region Properties
    protected System.Web.Profile.DefaultProfile Profile
    {
        get { return (System.Web.Profile.DefaultProfile)Context.Profile; }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)Context.ApplicationInstance; }
    }
    #endregion

    #region Delegates
    /// <summary>
    /// Signature for ButtonClickEvent, which OnUserControlButtonClicked raises for the Range, Edit
    /// Duty and Who Is On Duty toolbar items so the host page can act on them.
    /// </summary>
    public delegate void ButtonEventDelegate(object from, UserControlEventArgs args);

    public event ButtonEventDelegate ButtonClickEvent;
    #endregion

    #region Members
    /// <summary>
    /// Client-local time taken once, when the control is created; RadScheduler1_TimeSlotCreated
    /// compares slot dates with its date to mark today.
    /// </summary>
    private DateTime _clientNow = CommonUiUtilities.ConvertToClientLocalTime(DateTime.UtcNow);
    /// <summary>
    /// Duty time-frame starts in client local time, set in Page_Load only when dutyId is positive
    /// and null otherwise. The LINQ Select is deferred, so the conversion runs again each time
    /// TimeSlotCreated counts matches.
    /// </summary>
    private IEnumerable<DateTime> _timeFrames = null;
    private string title;
    private int dutyId;
    private int userLevel;
    public PermissionLevel userPermissionLevel;
    /// <summary>
    /// Appointment ID to bound ShiftAssignmentInfo, filled only by
    /// RadScheduler1_AppointmentDataBound in the current request. AppointmentUpdate and the
    /// template's DataBinding index it directly, so an ID that was not bound in this request throws
    /// KeyNotFoundException.
    /// </summary>
    private Dictionary<object, ShiftAssignmentInfo> _saList = new Dictionary<object, ShiftAssignmentInfo>();
    /// <summary>
    /// Holds the current appointment list and the selected appointment; taken from sbSched in
    /// Page_Init and used by AppointmentDataBound and DeleteAppointment.
    /// </summary>
    private SelectedShiftState _us = null;
    /// <summary>
    /// True until the first appointment is bound in this request; that first binding empties
    /// _us.CurrApps, so the list then holds only the appointments bound now.
    /// </summary>
    private bool _clearApps = true;
    #endregion

    #region Event Handeling Functions

    protected void Page_Init(object sender, EventArgs e)
    {
        // Set on every request so each rendered appointment is built by AppTemplate, which reads
        // this control's _saList.
        this.RadScheduler1.AppointmentTemplate = new AppTemplate(this);

        _us = sbSched.GetState<SelectedShiftState>();
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        // The control expects to sit on a BasePage, whose userState supplies the current duty and
        // the user level used by every data call below.
        BasePage basePage = this.Page as BasePage;

        dutyId = basePage.userState.CurrentDuty.DutyId;
        userLevel = basePage.userState.CurrentDuty.UserLevel;

        // Stays Undefined when there is no logged-in user state, which makes the scheduler
        // read-only and leaves contact details out of tooltips.
        userPermissionLevel = PermissionLevel.Undefined;
        LoggedInUserState loggedInUserState = basePage.loggedInUserState;
        if (loggedInUserState != null)
        {
            userPermissionLevel = loggedInUserState.CurrPermissionOnDuty;
        }

        // Orders appointments by the absolute value of their integer IDs.
        RadScheduler1.AppointmentComparer = new ShiftComparer();

        if (this.Visible)
        {
            // Index 0 is the "Select User" placeholder, so site details are shown only for a real
            // selection, HTML-encoded.
            if (hidSiteDetails != null && ddlUsers.SelectedIndex > 0)
            {
                lblSiteDetails.Text = HttpUtility.HtmlEncode(hidSiteDetails.Value);
            }
            else
            {
                lblSiteDetails.Text = string.Empty;
            }

            // Handlers are attached here on each visible load because ASP.NET event subscriptions
            // are not kept across postbacks.
            InitControlsByUserPermission();
        }

        if (dutyId > 0)
        {
            // Start times are made client-local so they line up with the scheduler's slot times of
            // day.
            _timeFrames = ShiftsManager.GetTimeFramesArray(DutyManager.Instance.GetDutyTimeFramesDT(dutyId))
                .Select(dt => CommonUiUtilities.ConvertToClientLocalTime(dt));
        }

        if (!Page.IsPostBack)
        {
            sbSched.GetState<SelectedShiftState>();
        }

        RadScheduler1.ShowAllDayRow = false;
        RadScheduler1.ShowFullTime = true;
        RadScheduler1.ShowFooter = false;

        if (!IsPostBack)
        {
            RadScheduler1.SelectedView = SchedulerViewType.WeekView;
        }

        // Asks the client to run checkSizes() after every load, including partial postbacks.
        ScriptManager.RegisterStartupScript(this, GetType(), "resize", "checkSizes();", true);
    }

    protected void Page_PreRender(object sender, EventArgs e)
    {
        // Runs after the event handlers, so the list reflects the state they leave.
        PopulateUserList();
        RadCalendar1.SelectedDates.Clear();
        DateTime visibleStart = RadScheduler1.VisibleRangeStart;
        DateTime visibleEnd = RadScheduler1.VisibleRangeEnd;
        lblFromDate.Text = visibleStart.ToString("dd/MM/yyyy");
        lblToDate.Text = visibleEnd.ToString("dd/MM/yyyy");
        // Marks each day from the visible start up to, but not including, the visible end; a week
        // view from one Sunday midnight to the next selects seven dates.
        while (visibleStart < visibleEnd)
        {
            RadCalendar1.SelectedDates.Add(new RadDate(visibleStart));
            visibleStart = visibleStart.AddDays(1);
        }
        // Only managers may edit; month view below forces read-only even for them.
        RadScheduler1.ReadOnly = userPermissionLevel != PermissionLevel.Manager;
        if (RadScheduler1.SelectedView == SchedulerViewType.MonthView)
        {
            lnkNextPeriod.ToolTip = "Go to next month";
            lnkPrevPeriod.ToolTip = "Go to previous month";
            RadScheduler1.ReadOnly = true;
            RadScheduler1.RowHeight = Unit.Pixel(50);
        }
        else if (RadScheduler1.SelectedView == SchedulerViewType.DayView)
        {
            lnkNextPeriod.ToolTip = "Go to next day";
            lnkPrevPeriod.ToolTip = "Go to previous day";
            RadScheduler1.ShowHeader = true;
        }
        else if (RadScheduler1.SelectedView == SchedulerViewType.WeekView)
        {
            lnkNextPeriod.ToolTip = "Go to next week";
            lnkPrevPeriod.ToolTip = "Go to previous week";
        }

        // Runs last so the client learns of unsaved duty changes after this request's edits.
        CheckAndInjectChangeIndicator();
    }

    /// <summary>
    /// For managers only, if the duty reports pending changes, registers SetIsChange() on the
    /// client; the Save toolbar action later clears the client hiddenIsChange field.
    /// </summary>
    private void CheckAndInjectChangeIndicator()
    {
        if (userPermissionLevel == PermissionLevel.Manager)
        {
            DutyEntry dutyEntry = DutyManager.Instance.GetDutyEntry(dutyId);
            if (dutyEntry.HasChanges)
            {
                ScriptManager.RegisterStartupScript(RadScheduler1, RadScheduler1.GetType(), "registerChanges", "SetIsChange();", true);
            }
        }
    }

    /// <summary>
    /// Points the scheduler at duty detail rows fetched for the given range, sets the he-IL culture
    /// and maps the key, start, end and subject fields of each row, with the row ID as subject.
    /// </summary>
    private void SetDataBinding(DateTime start, DateTime end)
    {
        EnumerableRowCollection<dsDutyData.DutyDetailsRow> dtDetails = DutyManager.Instance.GetDutyDetails(start, end, 9/*duty id*/, 1, true);
        RadScheduler1.DataSource = dtDetails;
        RadScheduler1.Culture = System.Globalization.CultureInfo.CreateSpecificCulture("he-IL");
        RadScheduler1.DataKeyField = "ID";
        RadScheduler1.DataStartField = "StartTime";
        RadScheduler1.DataEndField = "EndTime";
        RadScheduler1.DataSubjectField = "ID";
    }

    #region Scheduler General Functionality Handelers

    protected void RadCalendar1_SelectionChanged(object sender, Telerik.Web.UI.Calendar.SelectedDatesEventArgs e)
    {
        // The selected date clicked again leaves an empty selection and the scheduler where it is.
        if (e.SelectedDates.Count == 0)
        {
            return;
        }
        // Only the first selected date is used; setting it moves the scheduler's visible range to
        // the period containing it.
        DateTime date = e.SelectedDates[0].Date;
        RadScheduler1.SelectedDate = date;
    }

    protected void RadCalendar1_DefaultViewChanged(object sender, Telerik.Web.UI.Calendar.DefaultViewChangedEventArgs e) { }

    /// <summary>
    /// Handles a drag or resize of a shift. The move is validated against the past and against
    /// overlapping shifts of the same user, stored through DutyManager, and then the scheduler's
    /// own update is cancelled and the view rebound from the data source.
    /// </summary>
    protected void RadScheduler1_AppointmentUpdate(object sender, AppointmentUpdateEventArgs e)
    {
        if (userPermissionLevel != PermissionLevel.Manager)
            return;

        // Times go back to universal time so they compare with DateTime.UtcNow and match the
        // stored rows.
        int appId = (int)e.Appointment.ID;
        DateTime origStart = e.Appointment.Start.ConvertToClientUniversalTime();
        DateTime origEnd = e.Appointment.End.ConvertToClientUniversalTime();
        DateTime modStart = e.ModifiedAppointment.Start.ConvertToClientUniversalTime();
        DateTime modEnd = e.ModifiedAppointment.End.ConvertToClientUniversalTime();

        // A shift may be moved only while its new end is still ahead; one moved wholly into the
        // past is rejected in the else branch.
        if (modEnd > DateTime.UtcNow)
        {
            // Rows from two days before the new start to two days after the new end are loaded so
            // the conflict check sees neighbouring shifts.
            dsDutyData.DutyDetailsDataTable dt = new dsDutyData.DutyDetailsDataTable();
            DutyManager.Instance.GetDutyDetails(
                    modStart.AddDays(-2),
                    modEnd.AddDays(2),
                    dutyId,
                    userLevel,
                    true)
                .CopyToDataTable(dt, LoadOption.PreserveChanges);

            // The user comes from _saList, so the appointment must have been bound in this
            // request; the moved appointment's ID is passed with the loaded rows.
            dsDutyData.DutyDetailsRow[] items = ShiftsManager.GetConflictingRows(modStart, modEnd, _saList[appId].UserId, userLevel, dutyId, appId, dt);

            if (items != null && items.Length > 0)
            {
                ScriptManager.RegisterStartupScript(RadScheduler1, RadScheduler1.GetType(), "errorDragConflict", "ShowMessage('<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Shift cannot be dragged to a conflicting time frame, Concurrent assignments of same user are forbidden. Action will be cancelled.</span>');", true);
                e.Cancel = true;
                return;
            }
        }
        else
        {
            ScriptManager.RegisterStartupScript(RadScheduler1, RadScheduler1.GetType(), "errorDragPast", "ShowMessage('<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Shift cannot be dragged to past. Action will be cancelled.</span>');", true);
            e.Cancel = true;
            return;
        }

        // Both the old and new times are passed so the stored row can be located and changed.
        DutyManager.Instance.UpdateDutyDetailsRow(appId, dutyId, userLevel, origStart, origEnd, modStart, modEnd);

        // Keeps the cached info in step with the stored move.
        var item = _saList[appId];
        if (item != null)
        {
            item.Start = modStart;
            item.End = modEnd;
        }
        // Cancelled even on success; the view shows the move only through the DataBind that
        // follows.
        e.Cancel = true;
        RadScheduler1.DataBind(); // refresh schedul
    }

    protected void RadScheduler1_Load(object sender, EventArgs e)
    {
    }

    /// <summary>
    /// Handles a click-to-insert. The shift is built from the clicked start for the user in
    /// ddlUsers at the level in ddlUserLevel, and the end comes from the duty's time frames through
    /// ShiftsManager.AddShiftInTime.
    /// </summary>
    protected void RadScheduler1_AppointmentInsert(object sender, SchedulerCancelEventArgs e)
    {
        if (userPermissionLevel != PermissionLevel.Manager)
            return;

        DateTime newShiftStart = e.Appointment.Start.ConvertToClientUniversalTime();
        int selectedUserId = CommonUtilities.ParseInt32(ddlUsers.SelectedValue);
        int newShiftUserLevel = CommonUtilities.ParseInt32(ddlUserLevel.SelectedValue);
        dsDutyData.DutyDetailsDataTable dt = new dsDutyData.DutyDetailsDataTable();
        // Rows two days either side of the clicked start give AddShiftInTime the neighbouring
        // shifts to check against.
        DutyManager.Instance.GetDutyDetails(
                newShiftStart.AddDays(-2),
                newShiftStart.AddDays(2),
                dutyId,
                newShiftUserLevel,
                true)
            .CopyToDataTable(dt, LoadOption.PreserveChanges);

        dsDutyData.DutyTimeFramesDataTable timeFramesDT = DutyManager.Instance.GetDutyTimeFramesDT(dutyId);
        Shift newShift = ShiftsManager.AddShiftInTime(newShiftStart, dutyId, selectedUserId, newShiftUserLevel, dt, timeFramesDT);
        // A null result is treated as the user already holding a shift in that time frame.
        if (newShift == null)
        {
            ScriptManager.RegisterStartupScript(this, GetType(), "newShiftOverlapping", "ShowMessage('<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>This user is already assigned in the selected time frame. Duplicate assignments of same user are forbidden. Action will be cancelled.</span>');", true);
        }
        else
        {
            // The check uses the computed end of the shift, not the clicked slot, so clicking in
            // an earlier hour of a frame still running is accepted.
            if (newShift.EndTime > DateTime.UtcNow)
            {
                DutyManager.Instance.AddDutyDetailsRow(dutyId, newShiftUserLevel, newShift.StartTime, newShift.EndTime, selectedUserId);
            }
            else
            {
                ScriptManager.RegisterStartupScript(this, GetType(), "newShiftInPast", "ShowMessage('<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>A shift that had already ended cannot be added. Please make sure you do not assign shifts in the past. Action will be cancelled.</span>');", true);
            }
        }

        // Cancelled in every case; stored shifts appear only through the rebind.
        e.Cancel = true;
        RadScheduler1.DataBind(); // refresh schedul
    }

    protected void RadScheduler1_PreRender(object sender, EventArgs e)
    {
    }

    protected void RadScheduler1_AppointmentDataBound(object sender, SchedulerEventArgs e)
    {
        // The first binding of the request clears the previous request's list before rows are
        // added.
        if (_clearApps)
        {
            _us.CurrApps.Clear();
            _clearApps = false;
        }
        _us.CurrApps.Add(e.Appointment.DataItem);
        // Fills the lookup used by AppTemplate and AppointmentUpdate; a repeated ID overwrites the
        // earlier entry.
        _saList[e.Appointment.ID] = (ShiftAssignmentInfo)e.Appointment.DataItem;
    }

    protected void ddlUserLevel_SelectedIndexChanged(object sender, EventArgs e)
    {
        BasePage basePage = this.Page as BasePage;
        // Stored in user state; the next Page_Load reads it back into userLevel.
        basePage.userState.CurrentDuty.UserLevel = CommonUtilities.ParseInt32(ddlUserLevel.SelectedValue);
    }

    #endregion // Scheduler General Functionality Handelers

    #region Appointment Template

    /// <summary>
    /// Compares appointments by the absolute value of their integer IDs, so IDs -5 and 3 compare as
    /// 5 and 3 and 3 sorts first.
    /// </summary>
    private class ShiftComparer : IComparer<Appointment>
    {
        public int Compare(Appointment x, Appointment y)
        {
            int xId = Math.Abs((int)x.ID);
            int yId = Math.Abs((int)y.ID);

            try
            {
                if (xId < yId)
                {
                    return -1;
                }
                else if (xId > yId)
                {
                    return 1;
                }

                return 0;
            }
            catch
            {
                return 0;
            }
        }
    }
    
    /// <summary>
    /// Builds each appointment's markup: a colour strip and a panel that is filled with the user's
    /// name, colour and tooltip when the appointment is data bound.
    /// </summary>
    private class AppTemplate : ITemplate
    {
        private ShiftScheduling _owner;

        public AppTemplate(ShiftScheduling owner)
        {
            _owner = owner;
        }

        public void InstantiateIn(Control container)
        {
            Panel panel = new Panel();
            panel.ID = "appTemplate";
            panel.CssClass = "appTemplateStyle";

            Label templateColorContainer = new Label();
            templateColorContainer.CssClass = "leftColorContainer";
            
            Panel templateColor = new Panel();
            templateColor.ID = "leftColor";
            templateColor.CssClass = "leftColor";
            // A non-breaking space gives the empty strip content so it renders.
            templateColor.Controls.Add(new LiteralControl("&nbsp"));

            templateColorContainer.Controls.Add(templateColor);
            container.Controls.Add(templateColorContainer);

            // Name, colour and tooltip depend on the bound appointment, so they are set in
            // DataBinding rather than here.
            panel.DataBinding += new EventHandler(panel_DataBinding);
            container.Controls.Add(panel);
        }

        void panel_DataBinding(object sender, EventArgs e)
        {
            Panel panel = (Panel)sender;
            // The naming container is the appointment container, and its ID is the key
            // AppointmentDataBound stored in _saList.
            object id = ((SchedulerAppointmentContainer)panel.NamingContainer).Appointment.ID;
            ShiftAssignmentInfo saInfo = _owner._saList[id];

            Label label = new Label();
            label.Text = HttpUtility.HtmlEncode(saInfo.UserFullname);
            panel.Controls.Add(label);

            ((Panel)panel.FindControl("leftColor")).ControlStyle.BackColor = saInfo.UserColor;
            
            ((SchedulerAppointmentContainer)panel.Parent).Appointment.ToolTip = BuildTooltipByPermission(saInfo);
        }

        /// <summary>
        /// The first line is start-end and the second is the user's full name. Contact lines are
        /// added only when permission is not Undefined, and each only if non-empty; with just an
        /// employee number and an email the tooltip has four lines.
        /// </summary>
        private string BuildTooltipByPermission(ShiftAssignmentInfo saInfo)
        {
            StringBuilder toolTipSB = new StringBuilder();
            toolTipSB.AppendFormat("{0}-{1}", saInfo.Start, saInfo.End).AppendLine();
            toolTipSB.Append(saInfo.UserFullname);
            
            if (_owner.userPermissionLevel != PermissionLevel.Undefined)
            {
                if (!string.IsNullOrEmpty(saInfo.GetUserEmployeeNumber()))
                {
                    toolTipSB.AppendLine().AppendFormat("Employee Number: {0}", saInfo.GetUserEmployeeNumber());
                }
                if (!string.IsNullOrEmpty(saInfo.GetUserPnumber2()))
                {
                    toolTipSB.AppendLine().AppendFormat("Mobile: {0}", saInfo.GetUserPnumber2());
                }
                if (!string.IsNullOrEmpty(saInfo.GetUserHomePhoneNumber()))
                {
                    toolTipSB.AppendLine().AppendFormat("Home: {0}", saInfo.GetUserHomePhoneNumber());
                }
                if (!string.IsNullOrEmpty(saInfo.GetUserEmail()))
                {
                    toolTipSB.AppendLine().AppendFormat("Email: {0}", saInfo.GetUserEmail());
                }
            }

            return toolTipSB.ToString();
        }
    }

    #endregion //Appointment Template

    #region Configuration Settings Functiality

    private void InitControlsByUserPermission()
    {
        // Title is supplied by the host through the Title property.
        this.Page.Title = title;

        tbSchedulerType.ToolbarItemClick += SchedulerType_ToolbarItemClickHandler;

        switch (UserPermissionLevel)
        {
            case PermissionLevel.Undefined:
                break;
            case PermissionLevel.Manager:
                tbSchedulerAction.ToolbarItemClick += SchedulerAction_ToolbarItemClickHandler;
                // Client-side change of the user selection calls OnSelectedUserChanged with the
                // dropdown's client ID.
                ddlUsers.Attributes[HtmlTextWriterAttribute.Onchange.ToString()] = string.Format("OnSelectedUserChanged('{0}');", ddlUsers.ClientID);

                pnlUserModification.Visible = true;
                pnlUserModification2.Visible = true;
                break;
            case PermissionLevel.NotManager:
                break;
            default:
                break;
        }
        // Covers Undefined, NotManager and any other level, which the switch leaves untouched: no
        // editing and no modification panels.
        if (UserPermissionLevel != PermissionLevel.Manager)
        {
            RadScheduler1.ReadOnly = true;
            pnlUserModification.Visible = false;
            pnlUserModification2.Visible = false;
        }
    }

    #region Scheduler Type Callbacks

    /// <summary>
    /// Picks the view by the clicked item's text. Month view clears and disables the user
    /// selection, and day and week views enable it again.
    /// </summary>
    private void SchedulerType_ToolbarItemClickHandler(object sender, ToolBarCommandEventArgs args)
    {
        switch (args.Item.Text)
        {
            case "Day":
                RadScheduler1.SelectedView = SchedulerViewType.DayView;
                ddlUsers.Enabled = true;
                break;
            case "Week":
                RadScheduler1.SelectedView = SchedulerViewType.WeekView;
                ddlUsers.Enabled = true;
                break;
            case "Month":
                RadScheduler1.SelectedView = SchedulerViewType.MonthView;
                ddlUsers.SelectedIndex = -1;
                ddlUsers.Enabled = false;
                break;
            default:
                break;
        }
    }

    /// <summary>
    /// Save persists the duty and clears the client hiddenIsChange flag, Delete removes the
    /// selected shift, and the other three items are passed to the host; Edit Duty and Who Is On
    /// Duty send DutyId from session, the latter with -1 as default.
    /// </summary>
    private void SchedulerAction_ToolbarItemClickHandler(object sender, ToolBarCommandEventArgs args)
    {
        switch (args.Item.Text)
        {
            case "Save":
                DutyManager.Instance.SaveDutyDetails(dutyId);
                ScriptManager.RegisterStartupScript(this.Parent.Page, this.Parent.Page.GetType(), "setHiddenSavedEmpty", "document.getElementById('hiddenIsChange').value='';", true);
                break;
            case "Delete":
                DeleteAppointment();
                break;
            case "Range":
                UserControlEventArgs eSR = new UserControlEventArgs(args.Item.Text, null);
                OnUserControlButtonClicked(eSR);
                break;
            case "Edit Duty":
                UserControlEventArgs eED = new UserControlEventArgs(args.Item.Text, SessionHelper.GetValueFromSession<int>("DutyId"));
                OnUserControlButtonClicked(eED);
                break;
            case "Who Is On Duty":
                UserControlEventArgs eWOD = new UserControlEventArgs(args.Item.Text, SessionHelper.GetValueFromSession<int>("DutyId", -1));
                OnUserControlButtonClicked(eWOD);
                break;
        }
    }

    /// <summary>
    /// Raised only when the host has subscribed.
    /// </summary>
    protected void OnUserControlButtonClicked(UserControlEventArgs args)
    {
        if (ButtonClickEvent != null)
        {
            ButtonClickEvent(this, args);
        }
    }

    #endregion //Scheduler Type Callbacks

    /// <summary>
    /// Deletes the selected shift only if one is selected with a non-zero ID and it has not yet
    /// started; otherwise the client shows an error. The selection is cleared either way.
    /// </summary>
    private void DeleteAppointment()
    {
        DateTime? start = null;
        DateTime? end = null;
        int appID = 0;

        try
        {
            ShiftAssignmentInfo saInfo = _us.SelectedApp;
            if (saInfo != null)
            {
                start = new DateTime?(saInfo.Start);
                end = new DateTime?(saInfo.End);
                appID = saInfo.ID;
            }
        }
        catch (Exception)
        {
        }

        // With no selection, start stays null and the lifted comparison is false, so the else
        // branch runs.
        if (appID != 0 && start > DateTime.UtcNow)
        {
            DutyManager.Instance.DeleteDutyDetailRow(dutyId, userLevel, start.Value, end.Value, appID);
        }
        else
        {
            ScriptManager.RegisterStartupScript(RadScheduler1, RadScheduler1.GetType(), "errorDragConflict", "ShowMessage('<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Shift cannot be deleted if it has already started. Action will be cancelled.</span>');", true);
        }

        _us.SelectedApp = null;
    }
    #endregion //Configuration Settings Functiality

    #region User Sites Details

    /// <summary>
    /// Populate in the UserList all users in duty.
    /// </summary>
    private void PopulateUserList()
    {
        // Kept before clearing so the same position can be reselected. It is position-based, so if
        // the user order changes a different user ends up selected.
        int selectedIndex = ddlUsers.SelectedIndex;

        ddlUsers.Items.Clear();

        ListItem li = new ListItem();
        li.Text = "Select User";
        li.Value = "-1";
        ddlUsers.Items.Add(li);

        // Bring all users - don't take into consideration user category
        dsDutyData.AccountsDataTable accountsDT = DutyManager.Instance.GetAccountsDT(dutyId);
        dsDutyData.Duty_UsersDataTable duty_UsersDT = DutyManager.Instance.GetDuty_UsersDT(dutyId);

        // All users in duty.
        var dutyAccounts = from accounts in accountsDT
                           join users in duty_UsersDT on accounts.Unumber equals users.UserId
                           select new { accounts = accounts, users = users };
        // Keeps only users whose duty membership row has Deleted equal to 0.
        dutyAccounts = dutyAccounts.Where(a => a.users.Deleted == 0);
        var user = dutyAccounts.Select(a => a.accounts);

        // In case there are account users, populate them in user list.
        if (user != null)
        {
            List<dsDutyData.AccountsRow> userList = user.ToList<dsDutyData.AccountsRow>();

            for (int i = 0; i < userList.Count; i++)
            {
                li = new ListItem();
                li.Text = userList[i].FullName;
                li.Attributes[HtmlTextWriterAttribute.Title.ToString()] = userList[i].FullName; 
                if (li.Text.Length > MAX_FULL_NAME_SIZE)
                    li.Text = string.Format("{0}...", li.Text.Substring(0, MAX_FULL_NAME_SIZE));
                li.Value = userList[i].Unumber.ToString();

                Color color = GetUserColor(userList[i].UserColor);

                // ToArgb gives AARRGGBB; eight hex digits minus the first two leave RRGGBB, so red
                // (255,0,0) gives "FF0000".
                string colorString = color.ToArgb().ToString("X8").Substring(2, 6);

                li.Attributes["Style"] = string.Format("color:#{0}", colorString);
                ddlUsers.Items.Add(li);
            }
        }

        // An index beyond the rebuilt list is not restored.
        if (selectedIndex < ddlUsers.Items.Count)
        {
            ddlUsers.SelectedIndex = selectedIndex;
        }
    }

    /// <summary>
    /// Return color corresponding to it's string representation for highlighting user.
    /// </summary>
    /// <param name="userColor">User color string.</param>
    /// <returns>Color.</returns>
    private Color GetUserColor(string userColor)
    {
        // Parses an "r,g,b" string into a colour. Any other number of parts, or an empty string,
        // gives black, and each part is parsed with 0 as the second argument to ParseInt32, so
        // "0,128,255" gives (0,128,255). Color.FromArgb throws for components outside 0 to 255.
        int[] colors = { 0, 0, 0 };

        if (!string.IsNullOrEmpty(userColor))
        {
            string[] strRgbColor = userColor.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
            if (strRgbColor.Length == 3)
            {
                colors[0] = CommonUtilities.ParseInt32(strRgbColor[0], 0);
                colors[1] = CommonUtilities.ParseInt32(strRgbColor[1], 0);
                colors[2] = CommonUtilities.ParseInt32(strRgbColor[2], 0);
            }
        }

        return Color.FromArgb(colors[0], colors[1], colors[2]);
    }

    #endregion //User Sites Details

    #endregion //Event Handeling Functions

    #region Properties

    /// <summary>
    /// Written to Page.Title by InitControlsByUserPermission on visible loads.
    /// </summary>
    public string Title
    {
        get { return title; }
        set { title = value; }
    }

    /// <summary>
    /// Page_Load resets the backing field from the logged-in user state on each request, replacing
    /// any value set earlier.
    /// </summary>
    public PermissionLevel UserPermissionLevel
    {
        get { return userPermissionLevel; }
        set { userPermissionLevel = value; }
    }

    #endregion //Properties Area

    #region ASP.NET Callbacks
    /// <summary>
    /// Cancels the select when dutyId is negative. Unsaved changes are requested only for managers,
    /// so others see only saved shifts.
    /// </summary>
    protected void ShiftAssignmentDataSource_Selecting(object sender, ObjectDataSourceSelectingEventArgs e)
    {
        if (dutyId < 0)
        {
            e.Cancel = true;
            return;
        }

        e.InputParameters["dutyId"] = dutyId;
        e.InputParameters["includeUnsavedChanges"] = (userPermissionLevel == PermissionLevel.Manager);
    }
    protected void ShiftAssignmentDataSource_Selected(object sender, ObjectDataSourceStatusEventArgs e)
    {
    }
    /// <summary>
    /// Cancels updates when dutyId is negative and otherwise supplies the current duty.
    /// </summary>
    protected void ShiftAssignmentDataSource_Updating(object sender, ObjectDataSourceMethodEventArgs e)
    {
        if (dutyId < 0)
        {
            e.Cancel = true;
            return;
        }

        e.InputParameters["dutyId"] = dutyId;
    }
    protected void ShiftAssignmentDataSource_Updated(object sender, ObjectDataSourceStatusEventArgs e)
    {
    }

    /// <summary>
    /// The scheduler's own backward and forward navigation is cancelled; paging goes through
    /// lnkPrevPeriod and lnkNextPeriod instead.
    /// </summary>
    protected void RadScheduler1_NavigationCommand(object sender, SchedulerNavigationCommandEventArgs e)
    {
        if (e.Command == SchedulerNavigationCommand.NavigateBackward || e.Command == SchedulerNavigationCommand.NavigateForward)
        {
            e.Cancel = true;
        }
    }

    /// <summary>
    /// Steps back by one day, week or month, and the side calendar follows. AddMonths clamps, so
    /// March 31 goes back to the last day of February.
    /// </summary>
    protected void lnkPrevPeriod_Click(object sender, EventArgs e)
    {
        switch (RadScheduler1.SelectedView)
        {
            case SchedulerViewType.DayView:
                RadScheduler1.SelectedDate = RadScheduler1.SelectedDate.AddDays(-1);
                break;
            case SchedulerViewType.WeekView:
                RadScheduler1.SelectedDate = RadScheduler1.SelectedDate.AddDays(-7);
                break;
            case SchedulerViewType.MonthView:
                RadScheduler1.SelectedDate = RadScheduler1.SelectedDate.AddMonths(-1);
                break;
        }
        RadCalendar1.FocusedDate = RadScheduler1.SelectedDate;
    }

    /// <summary>
    /// Steps forward by one day, week or month, and the side calendar follows the new selected
    /// date.
    /// </summary>
    protected void lnkNextPeriod_Click(object sender, EventArgs e)
    {
        switch (RadScheduler1.SelectedView)
        {
            case SchedulerViewType.DayView:
                RadScheduler1.SelectedDate = RadScheduler1.SelectedDate.AddDays(1);
                break;
            case SchedulerViewType.WeekView:
                RadScheduler1.SelectedDate = RadScheduler1.SelectedDate.AddDays(7);
                break;
            case SchedulerViewType.MonthView:
                RadScheduler1.SelectedDate = RadScheduler1.SelectedDate.AddMonths(1);
                break;
        }
        RadCalendar1.FocusedDate = RadScheduler1.SelectedDate;
    }

    protected void lnkNextPeriod_PreRender(object sender, EventArgs e)
    {
        // Registers fixLinksForIE() to run on the client each time the link renders.
        ScriptManager.RegisterStartupScript(lnkNextPeriod, lnkNextPeriod.GetType(), "fixIELinks", "fixLinksForIE();", true);
    }
    #endregion

    /// <summary>
    /// Adds todayStyle to slots on the client's current date. Outside month view, it adds
    /// shiftStartStyle to slots whose time of day matches a time-frame start, so frames starting at
    /// 07:00 and 19:00 mark those two slots on every day.
    /// </summary>
    protected void RadScheduler1_TimeSlotCreated(object sender, TimeSlotCreatedEventArgs e)
    {
        if (e.TimeSlot.Start.Date == _clientNow.Date)
        {
            e.TimeSlot.CssClass += " todayStyle";
        }
        if (RadScheduler1.SelectedView != SchedulerViewType.MonthView
            && _timeFrames != null
            && _timeFrames.Count(tf => tf.TimeOfDay == e.TimeSlot.Start.TimeOfDay) > 0)
        {
            e.TimeSlot.CssClass += " shiftStartStyle";
        }
    }
}
