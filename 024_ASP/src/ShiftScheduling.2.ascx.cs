/*
 * Drives a shift-scheduling user control in which a Telerik RadScheduler shows shift assignments,
 * with a RadCalendar and a user drop-down around it. Navigation and calendar handlers keep the
 * scheduler's selected date, its view and the From/To date labels in step, and they always compute
 * the labels through Common.GetDate. Data reaches the scheduler through the
 * ShiftAssignmentDataSource object data source, which is attached by ID when the user level
 * changes. Helpers fill the users list and store site counts for the page.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using Syncfusion.Web.UI.WebControls.Shared;
using eyeShareEncryptionHelper;
using System.ComponentModel;
using Syncfusion.Web.UI.WebControls.Editors;
using Syncfusion.Web.UI.WebControls.Grid;
using Syncfusion;

using eyeShare.ProfileMgmt.Service.DataEntities;
using eyeShare.ProfileMgmt.Service.Gateway;
using eyeShare.ProfileMgmt.Service.ServiceInterface;

using CommonInfrastructure;

using System.Web.UI.HtmlControls;
using System.Web.Services;
using ConfigurationManager;
using ConfigurationManager.Interfaces;
using eyeShare.ProfileMgmt.Service.DataEntities.GSM;
using System.Transactions;
using eyeShare.ProfileMgmt.Service.Gateway.DXConference;
using Telerik.Web.UI;

public partial class ShiftScheduling : System.Web.UI.UserControl
{

    #region Properties

    


    #endregion

    #region Initialization and Loading
    #endregion

    #region Public Methods

    /// <summary>
    /// Lets a hosting page close the waiting popup once its own work is done.
    /// </summary>
    public void HidePopup()
    {
        this.schedWaiting.Hide();
    }

    /// <summary>
    /// Lets a hosting page open the waiting popup before a long-running operation.
    /// </summary>
    public void ShowPopup()
    {
        this.schedWaiting.Show();
    }


    #endregion

    #region private Methods

    //Fetching all users from data base.
    private void LoadUsers()
    {
        
        // Each call creates a new service instance, and nothing is cached between postbacks.
        ShiftAssignmentList service = new ShiftAssignmentList();
        IList<users> oUsersList = service.GetAllUsers();

        ddlUsers.DataSource = oUsersList;
        ddlUsers.DataTextField = "DisplayName";
        ddlUsers.DataValueField = "EmployeeId";

        // The list is already the DataSource, so this insert before DataBind puts the placeholder
        // first, with value 0, ahead of the real employees.
        oUsersList.Insert(0, new users { EmployeeId=0, DisplayName="Select Optional Duties" });
        ddlUsers.DataBind();
        
    }


    //Fetching Site details for the current logged in user
    private void FetchSiteDetails()
    {
        ShiftAssignmentList service = new ShiftAssignmentList();
        // The session must hold "UserOrgId" as a boxed Int32, or the cast throws.
        Int32 orgId =(Int32)System.Web.HttpContext.Current.Session["UserOrgId"];
        IList<siteadminview> oUsersList = service.GetSiteDetails(orgId);
        if (oUsersList.Count > 0)
        {
            // Only the first row is read, and its two counts are joined with a comma: NoOfUsers 10
            // and UsersCount 4 give "10,4". With no rows, the hidden field keeps its previous
            // value.
            hidSiteDetails.Value = Convert.ToString(oUsersList[0].NoOfUsers) + "," + Convert.ToString(oUsersList[0].UsersCount);
        }
    }

    #endregion


    #region Private Methods


    #region Pager related Methods

    #endregion

    #endregion

    #region Event Implementaions




    #region User Defined Events

    #endregion



    protected void ddlUserLevel_SelectedIndexChanged(object sender, EventArgs e)
    {
        ShiftAssignmentDataSource.Selecting += new ObjectDataSourceSelectingEventHandler(ShiftAssignmentDataSource_Selecting);
        // The scheduler is bound by the data source's control ID, so this string must match the
        // ObjectDataSource's ID in the markup.
        RadScheduler1.DataSourceID = "ShiftAssignmentDataSource";
        RadScheduler1.DataBind();
    }

    #endregion

    protected void RadScheduler1_TimeSlotCreated(object sender, TimeSlotCreatedEventArgs e)
    {
        //Highlight overtime hours
        if (e.TimeSlot.Start.Hour == 14)
        {
            // Only slots starting in hour 14 are changed, so a 14:30 slot is labelled "14:30" and
            // gets the highlight CSS class.
            e.TimeSlot.Text = string.Format("{0}", e.TimeSlot.Start.ToString("HH:mm"));
            e.TimeSlot.CssClass = "highlightTimeSlot";
        }
    }
    protected void RadScheduler1_NavigationCommand(object sender, SchedulerNavigationCommandEventArgs e)
    {
        // The target date is applied before the command is inspected, so commands not handled
        // below still move the scheduler to that date.
        RadScheduler1.SelectedDate = (DateTime)e.TargetDate;

        if (e.Command == SchedulerNavigationCommand.NavigateToDate)
        {
            RadScheduler1.CurrentView = SchedulerViewType.WeekView;
            lblFromDate.Text =   Common.GetDate(e.TargetDate, "FromDate");
            lblToDate.Text = Common.GetDate(e.TargetDate,"ToDate");
        }
        else if (e.Command == SchedulerNavigationCommand.SwitchToWeekView)
        {
            RadScheduler1.CurrentView = SchedulerViewType.WeekView;
            RadScheduler1.SelectedDate = (DateTime)e.TargetDate;
            lblFromDate.Text = Common.GetDate(e.TargetDate,"FromDate");
            lblToDate.Text = Common.GetDate(e.TargetDate, "ToDate");
            //End Date Selected :: Push it Next Week
            if (!string.IsNullOrEmpty(Request["__EVENTARGUMENT"]) && Request["__EVENTARGUMENT"] == "NP")
            {
                // With the "NP" postback argument, the date moves forward one day, so a target of
                // the 7th becomes the 8th before the labels are recomputed.
                RadScheduler1.SelectedDate = RadScheduler1.SelectedDate.AddDays(1);
                lblFromDate.Text = Common.GetDate(RadScheduler1.SelectedDate, "FromDate");
                lblToDate.Text = Common.GetDate(RadScheduler1.SelectedDate, "ToDate");
            }
        }
        else if (e.Command == SchedulerNavigationCommand.SwitchToDayView)
        {
            RadScheduler1.CurrentView = SchedulerViewType.DayView;
            RadScheduler1.SelectedDate = (DateTime)e.TargetDate;
            lblFromDate.Text = Common.GetDate(e.TargetDate, "FromDate");
            lblToDate.Text = Common.GetDate(e.TargetDate, "ToDate");
        }
        // Cancelling stops the scheduler's built-in navigation, so the date and view set above are
        // the ones that stand.
        e.Cancel = true;
    }
    protected void RadScheduler1_PreRender(object sender, EventArgs e)
    {
        _setDateLabels();
    }
    protected void RadScheduler1_AppointmentUpdate(object sender, AppointmentUpdateEventArgs e)
    {
        _setDateLabels();
    }
    protected void RadScheduler1_AppointmentInsert(object sender, AppointmentInsertEventArgs e)
    {
        _setDateLabels();
        // After an insert, later selects through this data source call GetNoOfUsers instead of the
        // markup's select method.
        ShiftAssignmentDataSource.SelectMethod = "GetNoOfUsers";
        ShiftAssignmentDataSource.Selecting += new ObjectDataSourceSelectingEventHandler(ShiftAssignmentDataSource_Selecting);
    }
    protected void RadScheduler1_AppointmentDataBound(object sender, AppointmentDataBoundEventArgs e)
    {
        
    }
    
    #region Event Handlers

    private void _setDateLabels()
    {
        
    }
    #endregion
    #region ObjectDataSources
    
    protected void ShiftAssignmentDataSource_Updating(object sender, ObjectDataSourceMethodEventArgs e)
    {
        ShiftAssignmentDataSource.Updating += new ObjectDataSourceMethodEventHandler(ShiftAssignmentDataSource_Updating);
    }
    protected void ShiftAssignmentDataSource_Selected(object sender, ObjectDataSourceStatusEventArgs e)
    {
        ShiftAssignmentDataSource.Selected += new ObjectDataSourceStatusEventHandler(ShiftAssignmentDataSource_Selected);
    }
    protected void ShiftAssignmentDataSource_Selecting(object sender, ObjectDataSourceSelectingEventArgs e)
    {
        ShiftAssignmentDataSource.Selecting += new ObjectDataSourceSelectingEventHandler(ShiftAssignmentDataSource_Selecting);
    }
    protected void ShiftAssignmentDataSource_Updated(object sender, ObjectDataSourceStatusEventArgs e)
    {
        ShiftAssignmentDataSource.Updated += new ObjectDataSourceStatusEventHandler(ShiftAssignmentDataSource_Updated);
    }
    #endregion

    #region Radcalendar Control

    protected void RadCalendar1_SelectionChanged(object sender, Telerik.Web.UI.Calendar.SelectedDatesEventArgs e)
    {
        // Multi-select is enabled, but only the first selected date drives the scheduler. An empty
        // selection (the selected date clicked again) leaves the scheduler where it is.
        if (e.SelectedDates.Count == 0)
        {
            return;
        }
        // Only the date part is kept, so any time of day on the calendar selection is dropped.
        RadScheduler1.SelectedDate = e.SelectedDates[0].Date;
        // Both labels come from the same selected date, and the "FromDate" and "ToDate" keys tell
        // Common.GetDate which end of the period to return.
        lblFromDate.Text = Common.GetDate(RadScheduler1.SelectedDate, "FromDate");
        lblToDate.Text = Common.GetDate(RadScheduler1.SelectedDate, "ToDate");
        _setDateLabels();
    }
    protected void RadCalendar1_DefaultViewChanged(object sender, Telerik.Web.UI.Calendar.DefaultViewChangedEventArgs e)
    {
        // Paging the calendar to another month moves the scheduler's date, but the From/To labels
        // are not recomputed here.
        RadScheduler1.SelectedDate = e.NewDate;
    }
    #endregion




    protected void lnkPrevPeriod_Click(object sender, EventArgs e)
    {
        lnkPrevPeriod.Click += new EventHandler(lnkPrevPeriod_Click);
    }
    protected void lnkNextPeriod_Click(object sender, EventArgs e)
    {
        lnkNextPeriod.Click += new EventHandler(lnkNextPeriod_Click);
    }
    protected void lnkNextPeriod_PreRender(object sender, EventArgs e)
    {
        lnkNextPeriod.PreRender += new EventHandler(lnkNextPeriod_PreRender);
    }
}
