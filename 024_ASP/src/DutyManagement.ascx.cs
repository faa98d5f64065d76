/*
 * Shows and edits one duty's settings. On pre-render, and only while visible, it refreshes the
 * current duty's tables from DutyManager, then fills the labels, the site list, the follow-the-sun
 * box, the member and supervisor list boxes and the time-frame count. It also registers a client
 * script that builds one row for each time frame. ViewState["ddlSite"] keeps the chosen site
 * across postbacks. The Ok and Cancel clicks are passed to subscribers as the clicked button's ID.
 */
using System;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using eyeShareService.DataEntities;
using ServicesGateway;
using System.Text;
using System.Web.Profile;
using eyeShareUiInfrastructure.Managers;
using CommonUiInfrastructure.Utilities;
using System.Collections.Generic;
using eyeShareUiInfrastructure.Enums;
using CommonInfrastructure.Utilities;

public partial class DutyManagement : System.Web.UI.UserControl
{
    public delegate void ButtonEventDelegate(object from, UserControlEventArgs args);

    /// <summary>
    /// Multicast backing field for ButtonClickEvent; it is null while nobody is subscribed.
    /// </summary>
    ButtonEventDelegate _eventHandler = null;

    /// <summary>
    /// The custom accessors combine and remove handlers on _eventHandler, so several subscribers
    /// run in the order they subscribed.
    /// </summary>
    public event ButtonEventDelegate ButtonClickEvent
    {
        add
        {
            _eventHandler = (ButtonEventDelegate)Delegate.Combine(_eventHandler, value);
        }
        remove
        {
            _eventHandler = (ButtonEventDelegate)Delegate.Remove(_eventHandler, value);
        }
    }

    /// <summary>
    /// Filled in Page_PreRender and read by InitControls and GenerateTimeFrameScript; they stay
    /// null until the control renders while visible.
    /// </summary>
    private dsDutyData.DutyDataTable dsDutyDT = null;
    private dsDutyData.Duty_UsersDataTable dsDutyUsersDT = null;
    private dsDutyData.AccountsDataTable dsDutyAccountsDT = null;
    private dsDutyData.DutyTimeFramesDataTable dsDutyTimeFramesDT = null;
    string title;
    protected void Page_Load(object sender, EventArgs e)
    {
    }
    protected void Page_PreRender(object sender, EventArgs e)
    {
        if (this.Visible)
        {
            // The hosting page must derive from BasePage; otherwise the as-cast gives null and the
            // next line throws.
            BasePage PageCast = Page as BasePage;
            int dutyNumber = PageCast.userState.CurrentDuty.DutyId;
            // The refresh comes before the getters so they return current data for this duty.
            DutyManager.Instance.RefreshDutyTables(dutyNumber, TableTypes.AllTables);
            dsDutyDT = DutyManager.Instance.GetDutyDT(dutyNumber);
            dsDutyUsersDT = DutyManager.Instance.GetDuty_UsersDT(dutyNumber);
            dsDutyTimeFramesDT = DutyManager.Instance.GetDutyTimeFramesDT(dutyNumber);
            dsDutyAccountsDT = DutyManager.Instance.GetAccountsDT(dutyNumber);
            InitControls();
        }
    }

    public void CleanControlsData()
    {
        // Clearing the stored site lets the next InitControls reselect the site saved on the duty.
        ViewState["ddlSite"] = null;
        txtUserName.Value = "";
        lbfoundUsers.Items.Clear();
        lbExistedUsers.Items.Clear();
        ddlSite.SelectedIndex = -1;
        chkSunFollower.Checked = false;
    }

    private void InitControls()
    {
        // Row 0 is read, so the duty table needs at least one row.
        lblDutyName.InnerText = dsDutyDT[0].Dname;
        lblDescription.InnerText = dsDutyDT[0].Ddescp;

        if (ViewState["ddlSite"] != null && !string.IsNullOrEmpty(ddlSite.SelectedValue))
            ViewState["ddlSite"] = ddlSite.SelectedValue;
        ddlSite.DataSource = eyeShareServiceGateway.GetSiteListItem();
        ddlSite.DataValueField = "Number";
        ddlSite.DataTextField = "Name";
        ddlSite.DataBind();

        // Only FollowTheSun == 1 checks the box; any other value clears it.
        chkSunFollower.Checked = dsDutyDT[0].FollowTheSun == 1 ? true : false;
        // An inner join on user number, so accounts with no duty-user row are dropped; deleted
        // rows and PermissionId 1 (supervisors) are excluded.
        var ExistedUsers = from accounts in dsDutyAccountsDT
                   join users in dsDutyUsersDT
                  on accounts.Unumber equals users.UserId
                     let X = new {accounts, users}
                    where (X.users.Deleted == 0 && X.accounts.Deleted == 0 && X.users.PermissionId != 1)
                  select accounts;

        PopulateUsersListBox(lbExistedUsers, ExistedUsers.ToList(),
            "", "FullName", "Unumber", lbExistedUsers.SelectedValue);

        // The same join, keeping only PermissionId 1 for the supervisor list.
        var supervisors = from accounts in dsDutyAccountsDT
                          join users in dsDutyUsersDT
                          on accounts.Unumber equals users.UserId
                        let X = new { accounts, users }
                        where (X.users.Deleted == 0 && X.accounts.Deleted == 0 && X.users.PermissionId == 1)
                   select accounts;
 
        PopulateUsersListBox(lbDutySupervisors, supervisors.ToList(),
            "", "FullName", "Unumber", lbDutySupervisors.SelectedValue);

        // The selector holds the number of time frames, not a time-frame ID.
        ddlTimeFrames.Value = dsDutyDT[0].DutyTimeFramesNumber.ToString();

        // The fixed key means a second registration on the same page request is ignored.
        ScriptManager.RegisterStartupScript(Page, typeof(System.Web.UI.Page), "TimeFrameWithValueGenerator",
            GenerateTimeFrameScript(dsDutyDT[0].DutyTimeFramesNumber), true);

        if (ViewState["ddlSite"] == null)
            ViewState["ddlSite"] = dsDutyDT[0].Site.ToString();
        ddlSite.SelectedValue = ViewState["ddlSite"].ToString();
    }

    private string GenerateTimeFrameScript(int timeFrameNumber)
    {
        StringBuilder sb = new StringBuilder();

        // Reads DutyTimeFramesNumber rows, so the time-frame table must hold at least that many.
        // Any nonzero minute becomes half an hour: 09:30 to 17:00 gives '9','0.5','17','0'.
        for (int index = 0; index < timeFrameNumber; index++)
        {
            DateTime fromTime = dsDutyTimeFramesDT[index].StartTime.ToClientLocalTime();
            DateTime toTime = dsDutyTimeFramesDT[index].EndTime.ToClientLocalTime();

            string fromTimeMinute = (fromTime.Minute == 0) ? "0" : "0.5";
            string toTimeMinute = (toTime.Minute == 0) ? "0" : "0.5";

            sb.AppendFormat("var timeFrameRow = BuildTimeFrameRow('{0}','{1}','{2}','{3}','{4}');",
            index, fromTime.Hour.ToString(), fromTimeMinute, toTime.Hour.ToString(), toTimeMinute);
            // Appends the row to the panel by its client ID, which here is fixed to
            // ucDutyManagement_pnlTimeFrames.
            sb.AppendLine("$get('ucDutyManagement_pnlTimeFrames').appendChild(timeFrameRow);");
            sb.AppendFormat("timeFrameRow.id = 'timeFrameRow{0}'", index);
            sb.AppendLine();
        }

        return sb.ToString();
    }

    private void PopulateUsersListBox(ListBox control, object dataSource, string tableName, string text, string value, string selectedValue)
    {
        if (dataSource != null)
        {
            // Clears the old selection so it does not carry into the rebound items; a null source
            // leaves the control as it was.
            control.ClearSelection();

            control.DataSource = dataSource;

            if (!string.IsNullOrEmpty(tableName))
            {
                // Sets the DataMember, which specifies the table in the DataSource that the data-bound control displays.
                control.DataMember = tableName;
            }

            // Sets the DataTextField property so the ListBox control knows which field 
            // of the data source to use when retrieving display text for the list.
            control.DataTextField = text;

            // Sets the DataValueField property so the ListBox control knows which field 
            // of the data source to use when retrieving values for the list items.
            control.DataValueField = value;

            if (!string.IsNullOrEmpty(selectedValue))
            {
                // Re-applies the value selected before the refresh so the user's choice survives
                // rebinding.
                control.SelectedValue = selectedValue;
            }

            control.DataBind();
        }
    }

    protected void btnCancel_Click(object sender, EventArgs e)
    {
        // Subscribers tell Ok from Cancel by the button ID; no other data is sent.
        UserControlEventArgs userControlEventArgs = new UserControlEventArgs(btnCancel.ID, null);
        OnUserControlButtonClicked(userControlEventArgs);
    }

    protected void btnOk_Click(object sender, EventArgs e)
    {
        UserControlEventArgs userControlEventArgs = new UserControlEventArgs(btnOk.ID, null);
        OnUserControlButtonClicked(userControlEventArgs);
    }

    protected void OnUserControlButtonClicked(UserControlEventArgs args)
    {
        // The null check skips raising the event when no handler is attached.
        if (_eventHandler != null)
            _eventHandler(this, args);
    }

    public string Title
    {
        get { return title; }
        set { title = value; }
    }
}
