/*
 * Drives the application's main page, which hosts several user controls in a central panel and
 * shows one at a time. Toolbar and user-control events pick the control to show. Each move forward
 * appends an entry to a navigation history kept in userState.NavState.ControlsHistory. Back, OK
 * and Cancel trim that history and show the entry below it. Each request also registers client
 * startup scripts for the session-timeout countdown, error message functions, the duty name label
 * and the time zone stamp. The page state must be loaded in Page_Init before any handler runs.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Web.Configuration;
using CommonInfrastructure.Enums;
using CommonInfrastructure.Helpers;
using CommonInfrastructure.Utilities;
using System.Collections.Generic;
using eyeShareUiInfrastructure.Managers;
using ServicesGateway;
using eyeShareService.DataEntities;
using eyeShareUiInfrastructure.Enums;
using eyeShareUiInfrastructure.State;
using eyeShareUiInfrastructure.Structs;
using CommonUiInfrastructure.Helpers;
using System.Text;
using System.Collections.Specialized;
using Syncfusion.Web.UI.WebControls.Shared;
using UserControlType = eyeShareUiInfrastructure.Enums.Enums.UserControlType;

public partial class Main : BasePage
{
    /// <summary>
    /// Per-request reference only. The history that lasts between requests is
    /// userState.NavState.ControlsHistory, which UpdateControlsHistory appends to and
    /// DisplayCurrentControlInHistory loads into this field.
    /// </summary>
    private List<UserControlData> controlsHistory;

    #region Page Contol Events Definitions

    protected override void OnPreInit(EventArgs e)
    {
        base.OnPreInit(e);
        // Async callbacks are left alone, and only logged-in users are sent to the logout page.
        // Server.Transfer ends the current page, so nothing later in the life cycle runs for this
        // request.
        if (SessionHelper.GetValueFromSession<bool>("SessionTimeout") && !Page.IsCallback && IsUserLoggedIn())
            Server.Transfer("Logout.aspx?sessionover=1");
    }

    protected void Page_Init(object sender, EventArgs e)
    {
        // Loaded first because InitControls, the event handlers and Page_Load all read or write
        // userState.
        userState = sb2.GetState<UserState>();
        if (!Page.IsPostBack)
        {
            // Only the first request shows the default control and starts the history; on
            // postbacks the controls' visibility comes back with the page state.
            InitControls();
        }

        // Delegate subscriptions are not kept between requests, so they are attached again on
        // every request, postbacks included, and in Init so they exist before postback events are
        // raised.
        RegisterUserControlEvents();
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        ConfigModule cfgModule = new ConfigModule();
        cfgModule.DoInit();
        cfgModule.CheckLicense();

        // Guarantees CurrentDuty is non-null, because DisplayDutyScheduling and the history code
        // read and write its members.
        if (userState.CurrentDuty == null)
        {
            userState.CurrentDuty = new DutyState();
        }

        // Logged-in users get the session countdown and error message scripts; guests only get the
        // PersistSession script call.
        if (IsUserLoggedIn())
        {
            userState.UserIdent.UserId = loggedInUserState.UserId;
            RegisterSessionEndVariables();
            RegisterErrorMessages();
        }
        else
        {
            PersistSessionForGuests();
        }

        if (Page.IsPostBack)
        {
            object tmp = Page.Request.Form[postEventSourceID];
            // A postback from the duty grid whose argument does not contain "Page" is treated as a
            // duty selection and its argument is the duty id. For example, "42" opens duty 42,
            // while a grid paging argument such as "Page$2" is skipped.
            if (tmp != null && !String.IsNullOrEmpty(tmp.ToString()) && (tmp.ToString().Contains("gvDuty") && !Page.Request.Form[postEventArgumentID].Contains("Page")))
            {
                // True appends the scheduler to the history, so Back can return to the grid.
                DisplayDutyScheduling(Page.Request.Form[postEventArgumentID], true);
            }
        }
    }

    #endregion

    #region Private Methods

    private void SetDutyName(string strName)
    {
        // The name is HTML-encoded for innerHTML, then backslashes and single quotes are escaped
        // so it fits inside a single-quoted JavaScript literal. Backslashes go first so the
        // escapes added for quotes are not doubled: A\B becomes A\\B. Null or empty input clears
        // the label.
        string safeName = String.IsNullOrEmpty(strName) ? String.Empty : HttpUtility.HtmlEncode(strName).Replace("\\", "\\\\").Replace("'", "\\'");
        // Registered against CentralPanel so it is emitted when that panel updates in a partial
        // postback. Only the first registration of this key in a request is used.
        ScriptManager.RegisterStartupScript(CentralPanel, CentralPanel.GetType(), "setDutyName", "$get('" + lblDutyName.ClientID + "').innerHTML = '" + safeName + "';", true);
    }

    private void PersistSessionForGuests()
    {
        ScriptManager.RegisterStartupScript(this, GetType(), "PersistSessionForGuests", "PersistSession();", true);
    }

    private void RegisterSessionEndVariables()
    { 
        // The warning lead time comes from an application-level setting collection and falls back
        // to 50 seconds when the entry is missing or empty. The value is written into the script
        // unquoted, so it must be numeric text.
        String secondsBeforeToWarn = ApplicationHelper.GetValueFromApplication<NameValueCollection>("SessionTimeOutWarning")["SessionEndSecsBeforeWarning"];
        if (String.IsNullOrEmpty(secondsBeforeToWarn))
        {
            secondsBeforeToWarn = "50";
        }

        List<Pair> vars = new List<Pair>();
        vars.Add(new Pair("SessionEndSecsBeforeWarning", secondsBeforeToWarn));
        // Session.Timeout is in minutes; 20 gives 1200 seconds for the client countdown.
        vars.Add(new Pair("SessionEndSecsUntill", (Session.Timeout * 60).ToString()));
        // The client can call this function to restart the countdown at the full session length
        // after activity.
        vars.Add(new Pair("SessionResetTimeOutFunction", "function(){$.SessionTimeOutParams.SessionEndSecsUntill = " + (Session.Timeout * 60).ToString() + ";}"));
        // String values carry their own quotes and escaped inner quotes, because each Second value
        // is written into the script verbatim.
        vars.Add(new Pair("SessionEndMessageWarning", "'<h3 style=\\'color:red\\'>Warning!</h3>  <span style=\\'color:black\\'>Your session is about to expire. You should click the Save button to prevent data loss.</span>'"));
        vars.Add(new Pair("SessionEndRedirectUrl", "'Logout.aspx?sessionover=1'"));

        StringBuilder startupQuery = new StringBuilder();
        startupQuery.AppendLine("$.SessionTimeOutParams = {};");
        foreach (Pair p in vars)
        {
            // Produces one assignment per pair, for example
            // $.SessionTimeOutParams.SessionEndSecsBeforeWarning=50;
            startupQuery.AppendLine("$.SessionTimeOutParams." + p.First + "=" + p.Second + ";");
        }

        ScriptManager.RegisterStartupScript(this, GetType(), "SessionTimeOutParams", startupQuery.ToString(), true);
        // Deferred to document ready, so periodicalCheck runs after the parameter object above has
        // been defined.
        ScriptManager.RegisterStartupScript(this, GetType(), "SessionTimeoutCheck", "$(document).ready(periodicalCheck);", true); 
    }

    private void RegisterErrorMessages()
    {
        StringBuilder errMsg = new StringBuilder();
        errMsg.AppendLine("$.ErrorMessages = {};");
        // Each message is wrapped in a function so client scheduler code can show it by name
        // through ShowMessage.
        errMsg.AppendLine("$.ErrorMessages.SchedulerDragForbiddenPast = function(){ShowMessage('<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Shift cannot be dragged to past. Action will be cancelled.</span>');};");
        errMsg.AppendLine("$.ErrorMessages.SchedulerNoUserSelected = function(){ShowMessage('<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Please select a user to be assigned first.</span>');};");
        errMsg.AppendLine("$.ErrorMessages.SchedulerNoAppointmentSelected = function(){ShowMessage('<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Please select a duty assignment first.</span>');};");
        errMsg.AppendLine("$.ErrorMessages.SchedulerUserAlreadyAssigned = function(){ShowMessage('<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>This user is already assigned in the selected time frame. Duplicate assignments of same user are forbidden. Action will be cancelled.</span>');};");

        ScriptManager.RegisterStartupScript(this, GetType(), "ErrorMessages", errMsg.ToString(), true); 
    }
    
    protected void Page_PreRender(object sender, EventArgs e)
    {
        // Perform time zone offset stamp if it is not yet stored in session
        if (SessionHelper.IsSessionValueNull("TZOffset"))
        {
            // Only the browser knows its own offset. getTimezoneOffset returns minutes, for
            // example -120 for UTC+2. The script is registered on every request until a TZOffset
            // value is found in session.
            ScriptManager.RegisterStartupScript(Page, Page.GetType(), "tz", "TimeZoneService.SetTimeZoneOffset(new Date().getTimezoneOffset());", true);
        }

        // The Duty Scheduler UI element brings odd side effects, like odd sliding scroll bars. Let's hide them when rendering the
        // scheduler. When other UserControls will be displayed, bring them back.
        if (ucRadScheduler.Visible)
        {
            pnlScroller.ScrollBars = ScrollBars.None;
        }
        else
        {
            pnlScroller.ScrollBars = ScrollBars.Auto;
        }

        // Fix height of UpdatePanel containing the main body. The height is changed (& set to 0) by the Syncfusion JavaScript
        // on the client side. In Firefox making it zero makes the main body dissapear all together. So here we patch that.
        ScriptManager.RegisterStartupScript(this, GetType(), "fixUpdatePanelHeightForFF", "$('#CentralPanel').css({height : '100%'});", true);
    }

    /// <summary>
    /// Disables browser caching
    /// </summary>
    private void DisablePageCaching(Page page)
    {
        // An expiry date in the past plus no-cache, no server caching and no-store mean neither
        // the browser nor the server keeps a reusable copy.
        page.Response.Cache.SetExpires(DateTime.Now.AddDays(-30));
        page.Response.Cache.SetCacheability(HttpCacheability.NoCache);
        page.Response.Cache.SetNoServerCaching();
        page.Response.Cache.SetNoStore();
    }

    /// <summary>
    /// Gets from the History list the control which should be displayed.
    /// </summary>
    private void DisplayCurrentControlInHistory()
    {
        // Get controls' history from State.
        controlsHistory = userState.NavState.ControlsHistory;

        // Needs at least two entries, because the top entry is the control now shown and going
        // back needs an earlier one. With zero or one entry nothing changes.
        if (controlsHistory != null && controlsHistory.Count > 1)
        {
            // Hide all currently displayed controls and display the one on the top of the list.
            SetUserControlsVisiblityMode();

            // GetCurrentControlInHistory shortens the list in place. This field refers to the same
            // list as userState, so the trimmed history is what later requests see.
            UserControlData displayedControl = GetCurrentControlInHistory(controlsHistory, null);

            string controlId = displayedControl.Id;
            // Display the appropriate user control.
            switch (controlId)
            {
                // Returning to the duty grid leaves the current duty. The label is cleared, an
                // editor's supervisor entry is removed, the logged-in duty values are reset and
                // the grid goes back to its first page.
                case "ucDutyGrid":
                    Title = "eyeShare GSM";
                    SetDutyName(String.Empty);
                    if (IsUserLoggedIn())
                    {
                        if (loggedInUserState.CurrPermissionOnDuty == PermissionLevel.Edit)
                        {
                            ConcurrentSupervisorsManager.Instance.ClearSupervisorEntries(loggedInUserState.UserId);
                        }

                        loggedInUserState.ResetDutyValues();
                    }
                    ucDutyGrid.PageIndex = 0;
                    ucDutyGrid.Visible = true;
                    break;
                case "ucRadScheduler":
                    ucRadScheduler.Visible = true;
                    break;
                case "ucDutyManagement":
                    ucDutyManagement.Visible = true;
                    ucDutyManagement.CleanControlsData();
                    break;
                case "ucUserDetails":
                    // False is passed because the trimmed history already ends with this entry;
                    // appending it again would duplicate it.
                    DisplayUserProfile(false);
                    break;
                case "ucShiftAssignment":
                    // Reopens shift assignment for the duty already held in state, then clears its
                    // inputs.
                    DisplayShiftAssignment(userState.CurrentDuty.DutyId, false);
                    ucShiftAssignment.CleanControls();
                    break;
                case "ucDutySummaryView":
                    DisplayDutySummaryView(false);
                    ucDutySummaryView.CleanControls();
                    break;
                default:
                    break;
            }

            // Keeps the client variable in step with the control now shown; it uses the same key
            // as UpdateControlsHistory.
            ScriptManager.RegisterStartupScript(Page, typeof(Page), "SetCurrentViewControl", "currViewedControl='" + displayedControl.Id + "';\r\n", true);
        }
    }

    private void DisplayDutyManagement(object objDutyID, bool isControlsHistoryUpdated)
    {
        // Hides and clears every hosted control first, so only the management control is visible.
        SetUserControlsVisiblityMode();

        ucDutyManagement.Visible = true;
        
        // Update controls' history.
        if (isControlsHistoryUpdated)
            UpdateControlsHistory(ucDutyManagement.ID, UserControlType.View);
    }

    /// <summary>
    /// Display the Duty Scheduling
    /// </summary> 
    private void DisplayDutyScheduling(object objDutyID, bool isControlsHistoryUpdated)
    {
        // Get Duty information and write to State
        if (objDutyID != null)
        {
            // The object argument is converted to an int; a form value of "42" becomes 42.
            int dutyId = CommonUtilities.ConvertToTemplate<int>(objDutyID);

            // If either the duty data or the advanced duty data is stale, all duty tables are
            // refreshed together.
            if (DutyManager.Instance.IsDataOld(dutyId, TableTypes.DutyData) ||
                DutyManager.Instance.IsDataOld(dutyId, TableTypes.AdvancedDutyData))
            {
                DutyManager.Instance.RefreshDutyTables(dutyId, TableTypes.AllState);
            }

            userState.CurrentDuty.DutyId = dutyId;
            userState.CurrentDuty.UserLevel = 1;

            dsDutyData.DutyDataTable dt = DutyManager.Instance.GetDutyDT(dutyId);

            if (IsUserLoggedIn())
            {
                // This call may register a concurrency alert and report Forbidden when another
                // supervisor holds the duty; see GetCurrentUserPermissionOnDuty.
                loggedInUserState.CurrPermissionOnDuty = GetCurrentUserPermissionOnDuty(dutyId);
                // Edit permission maps to 1; every other level maps to 0.
                userState.UserIdent.UserCurrPermission = (loggedInUserState.CurrPermissionOnDuty == PermissionLevel.Edit ? 1 : 0);
                loggedInUserState.CurrLoggedInDuty = dutyId;
                SaveLoggedInState();

                // Discard data which remains in duty's temp tables and weren't saved. This usually happens when logging
                // off without saving.
                if (loggedInUserState.CurrPermissionOnDuty == PermissionLevel.Edit)
                {
                    // Runs only for editors, after permission was granted, so unsaved temp-table
                    // rows left over for this duty are discarded before editing starts.
                    DutyManager.Instance.DiscardChanges(dutyId);
                }
            }

            // An empty or missing duty table leaves the scheduler title and the duty name label
            // unchanged.
            if (dt != null && dt.Count > 0)
            {
                ucRadScheduler.Title = String.Format("eyeShare GSM Duty: {0}", dt[0].Dname);
                SetDutyName(dt[0].Dname);
            }
        }

        // When objDutyID is null, the state is not touched and the scheduler is shown for whatever
        // duty is already in CurrentDuty.
        SetUserControlsVisiblityMode();

        ucRadScheduler.Visible = true;
        // Update controls' history.
        if (isControlsHistoryUpdated)
            UpdateControlsHistory(ucRadScheduler.ID, UserControlType.View);
    }

    /// <summary>
    /// Display the Duty Summary View
    /// </summary> 
    private void DisplayDutySummaryView(bool isControlsHistoryUpdated)
    {
        SetUserControlsVisiblityMode();

        ucDutySummaryView.Visible = true;
        
        // Update controls' history.
        if (isControlsHistoryUpdated)
            UpdateControlsHistory(ucDutySummaryView.ID, UserControlType.View);
    }

    /// <summary>
    /// Display the Shift Assignment
    /// </summary> 
    private void DisplayShiftAssignment(object objDutyID, bool isControlsHistoryUpdated)
    {
        SetUserControlsVisiblityMode();

        ucShiftAssignment.Visible = true;

        // Update controls' history.
        if (isControlsHistoryUpdated)
            UpdateControlsHistory(ucShiftAssignment.ID, UserControlType.View);
    }

    /// <summary>
    /// Display the User Profile
    /// </summary> 
    private void DisplayUserProfile(bool isControlsHistoryUpdated)
    {
        // Guests get no profile: nothing is hidden, shown or added to the history.
        if (IsUserLoggedIn())
        {
            SetUserControlsVisiblityMode();
            ucUserDetails.UserNumber = loggedInUserState.UserAccountRow.Unumber;
            ucUserDetails.Visible = true;

            // Update controls' history.
            if (isControlsHistoryUpdated)
                UpdateControlsHistory(ucUserDetails.ID, UserControlType.Update);
        }
    }

    public dsDutyData GetAllDuties()
    {
        // The duty set is cached under one key shared by all requests. On a miss it is fetched
        // through the service gateway and cached for ten minutes, an absolute expiry.
        dsDutyData ds = CacheHelper.GetObject<dsDutyData>("AllDutyDataSet");
        if (ds == null)
        {
            ds = eyeShareServiceGateway.GetAllDuties();
            CacheHelper.SetObject("AllDutyDataSet", ds, DateTime.Now.AddMinutes(10));
        }

        return ds;
    }

    private PermissionLevel GetCurrentUserPermissionOnDuty(int dutyId)
    {
        if (IsUserLoggedIn())
        {
            PermissionLevel currPermissionOnDuty = PermissionManager.GetCurrentUserPermissionOnDuty(dutyId);

            UserRole currRole = PermissionManager.GetCurrentUserRole();
            PermissionLevel role = PermissionLevel.Read;

            // Admins and users with Edit permission on the duty must also win the concurrent
            // supervisor check. If another supervisor already holds the duty, the user gets an
            // alert and Forbidden; otherwise the result is Edit.
            if (currRole == UserRole.Admin || currPermissionOnDuty == PermissionLevel.Edit)
            {
                LoggedInUserState concurrUserState;
                if (!(ConcurrentSupervisorsManager.Instance.TryViewDutyAsSupervisor(dutyId, loggedInUserState, out concurrUserState)))
                {
                    string alert = ConcurrentSupervisorsManager.ComposeWarningMessage(concurrUserState);
                    ScriptManager.RegisterStartupScript(Page, typeof(Page), "concurrentAlert", alert, true);
                    role = PermissionLevel.Forbidden;
                }
                else
                {
                    role = PermissionLevel.Edit;
                }
            }
            else if (currRole == UserRole.DutySupervisor || currRole == UserRole.DutyViewer || currRole == UserRole.ActiveUser)
            {
                // Supervisor, viewer and active-user roles without Edit permission on this duty
                // are Forbidden. Any other role keeps Read, as do guests.
                role = PermissionLevel.Forbidden;
            }

            return role;
        }
        else
        {
            return PermissionLevel.Read;
        }
    }

    /// <summary>
    /// Trims the history to the control to go back to and returns it. On the first call the top
    /// entry is the control being left, so the search starts one below it. Entries of type None are
    /// skipped. If the entry found has the same Id as the control being left, everything from it up
    /// is removed and the search repeats. Example: [Grid, Scheduler, About(None), Scheduler] skips
    /// About, matches Scheduler, trims to [Grid], and returns Grid.
    /// </summary>
    private UserControlData GetCurrentControlInHistory(List<UserControlData> controlsHistory, UserControlData displayedControl)
    {
        int i;

        if (displayedControl != null)
        {
            i = controlsHistory.Count - 1;
        }
        else
        {
            displayedControl = new UserControlData();
            displayedControl.Id = controlsHistory[controlsHistory.Count - 1].Id;
            displayedControl.Type = controlsHistory[controlsHistory.Count - 1].Type;

            i = controlsHistory.Count - 2;
        }

        // From index 1 upward the entries above the one found are removed. Example: [Grid,
        // Scheduler, Profile] becomes [Grid, Scheduler] and returns Scheduler.
        if (i > 0)
        {
            while (controlsHistory[i].Type == UserControlType.None)
            {
                i--;
            }

            if (controlsHistory[i].Id == displayedControl.Id)
            {
                controlsHistory.RemoveRange(i, controlsHistory.Count - i);
                return GetCurrentControlInHistory(controlsHistory, displayedControl);
            }
            else
            {
                controlsHistory.RemoveRange(i + 1, controlsHistory.Count - i - 1);
                return controlsHistory[i];
            }
        }
        else
        {
            // At index 0 with two entries, such as [Grid, Profile], the list is cut to [Grid]. A
            // single remaining entry is returned as is.
            if (controlsHistory.Count == 2)
            {
                controlsHistory.RemoveRange(i + 1, controlsHistory.Count - i - 1);
            }

            return controlsHistory[i];
        }
    }

    /// <summary>
    /// Init the controls display
    /// </summary>
    private void InitControls()
    {
        Title = "eyeShare GSM";

        // Init Controls History
        controlsHistory = new List<UserControlData>();
        

        // Set display mode of control
        SetUserControlsVisiblityMode();

        // Display default central control
        ucDutyGrid.Visible = true;
        // Seeds the history with the duty grid as its bottom entry, which back navigation finally
        // falls back to.
        UpdateControlsHistory(ucDutyGrid.ID, UserControlType.View);
    }

    /// <summary>
    /// This function is used for registering events from user controls. It is implemented only for those controls which
    /// emit events which the Main page must handle.
    /// </summary>
    private void RegisterUserControlEvents()
    {
        // Top Panel Navigation UserControl Toolbar Event
        tbNavigation.ToolbarItemClick += new Navigation.ToolbarItemDelegate(Navigation_ToolbarItemClickHandler);

        // Left Pane Toolbar Event
        tbActions.ToolbarItemClick += new Actions.ToolbarItemDelegate(Action_ToolbarItemClickHandler);

        // Left Pane Toolbar Event
        tbGeneralInfo.ToolbarItemClick += new GeneralInfo.ToolbarItemDelegate(GeneralInfo_ToolbarItemClickHandler);

        // User Control Details
        ucUserDetails.ButtonClickEvent += new UserDetails.ButtonEventDelegate(UserControlButtonClickHandler);

        // User Control Details        
        ucShiftAssignment.ButtonClickEvent += new ShiftAssignment.ButtonEventDelegate(UserControlButtonClickHandler);

        // Scheduler component events
        ucRadScheduler.ButtonClickEvent += new ShiftScheduling.ButtonEventDelegate(Scheduler_UserControlToolBarClickHandler);

        // Duty Management component events
        ucDutyManagement.ButtonClickEvent += new DutyManagement.ButtonEventDelegate(UserControlButtonClickHandler);

        // Duty SummaryView component events
        ucDutySummaryView.ButtonClickEvent += new SummaryDutyView.ButtonEventDelegate(UserControlButtonClickHandler);
    }

    /// <summary>
    /// Set all the controls in User Controls Panel to invisible
    /// </summary>
    private void SetUserControlsVisiblityMode()
    {
        // Every Display method calls this first, so exactly one control is made visible
        // afterwards. It also clears the management, summary and shift assignment controls, so a
        // hidden view keeps no stale input.
        ucAbout.Visible = false;
        ucDutyGrid.Visible = false;
        ucDutyManagement.Visible = false;
        ucDutyManagement.CleanControlsData();
        ucDutySummaryView.Visible = false;
        ucDutySummaryView.CleanControls();
        ucRadScheduler.Visible = false;
        ucShiftAssignment.Visible = false;
        ucShiftAssignment.CleanControls();
        ucUserDetails.Visible = false;
    }

    /// <summary>
    /// Saves in list the ID of control opened by user.
    /// </summary>
    /// <param name="controlId">ID of control opened by user.</param>
    private void UpdateControlsHistory(string controlId, UserControlType controlType)
    {
        // Entries are appended without a duplicate check; repeats are removed on back navigation
        // by GetCurrentControlInHistory.
        UserControlData controlData = new UserControlData();
        controlData.Id = controlId;
        controlData.Type = controlType;

        userState.NavState.ControlsHistory.Add(controlData);

        // Registers the same client variable assignment as DisplayCurrentControlInHistory, so the
        // client always knows the shown control.
        ScriptManager.RegisterStartupScript(Page, typeof(Page), "SetCurrentViewControl", "currViewedControl='" + controlId + "';\r\n", true);
    }

    #endregion

    #region Protected Controls (e.g. Page, navigation bar) Events

    #region Duty Tree Events

    protected void TreeView1_NodeSelected1(object sender, Syncfusion.Web.UI.WebControls.Tools.TreeViewNodeSelectEventArgs e)
    {
        for (int i = 0; i < TreeView1.Items.Count; i++)
        {
            if (TreeView1.Items[i].Text == e.Node.Text)
            {
                e.Node.ImagePath = "~/Images/TreeView/selectedfolder.gif";
            }
            else
            {
                e.Node.ImagePath = "~/Images/TreeView/folder.gif";
            }

        }
    }

    #endregion

    #region Default Page Events

    /// <summary>
    /// Action event (i.e. Back action)
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="args"></param>
    private void Action_ToolbarItemClickHandler(object sender, Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarCommandEventArgs args)
    {
        // Only the toolbar item whose text is exactly "Back" is handled; other items are ignored.
        switch (args.Item.Text)
        {
            case "Back":
                switch (userState.NavState.CurrentControl.Type)
                {
                    case UserControlType.View:
                        // When the current control is a View, the management control's data is
                        // cleared before going back.
                        ucDutyManagement.CleanControlsData();
                        break;
                    default:
                        break;
                }

                DisplayCurrentControlInHistory();
                break;
        }
    }

    private void GeneralInfo_ToolbarItemClickHandler(object sender, Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarCommandEventArgs args)
    {
        switch (args.Item.Text)
        {
            case "About":
                SetUserControlsVisiblityMode();
                ucAbout.Visible = true;
                // Recorded with type None, so back navigation skips About when looking for the
                // previous control.
                UpdateControlsHistory(ucAbout.ID, UserControlType.None);
                break;
        }
    }

    /// <summary>
    /// Navigation event (i.e. Edit Profile) 
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="args"></param>
    private void Navigation_ToolbarItemClickHandler(object sender, Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarCommandEventArgs args)
    {
        // The item text must match the toolbar caption exactly; any other text changes nothing.
        switch (args.Item.Text)
        {
            case "Edit Profile":
                DisplayUserProfile(true);
                break;
            case "Who Is On Duty":
                DisplayDutySummaryView(true);
                break;
        }
    }

    /// <summary>
    /// Delegate of the Cancel and OK button clicks of the Sub Controls
    /// </summary>
    /// <param name="args"></param>
    private void UserControlButtonClickHandler(object sender, UserControlEventArgs args)
    {
        switch (args.ControlId)
        {
            // OK and Cancel from any hosted control both go back to the previous control in the
            // history.
            case "btnCancel":
            case "btnOk":
                DisplayCurrentControlInHistory();
                break;
        }
    }

    private void Scheduler_UserControlToolBarClickHandler(object sender, UserControlEventArgs args)
    {
        switch (args.ControlId)
        {
            // The scheduler's "Range" command opens shift assignment and "Edit Duty" opens duty
            // management. Both append to the history so Back returns to the scheduler.
            case "Range":
                DisplayShiftAssignment(args.Data, true);
                break;
            case "Edit Duty":
                DisplayDutyManagement(args.Data, true);
                break;
        }
    }

    #endregion

    #region Ajax Events

    /// <summary>
    /// sends a general error text to the client in Ajax when the server throws during an async postback
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void ScriptManager1_AsyncPostBackError(object sender, AsyncPostBackErrorEventArgs e)
    {
        // A general message is sent to the client as the async error text, without exception
        // details.
        ScriptManager1.AsyncPostBackErrorMessage = "An error occurred while processing the request.";
    }
    #endregion

    

    #endregion
}
