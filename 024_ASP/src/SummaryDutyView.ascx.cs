/*
 * Lets a user pick a start and end date-time, fetches duty records for that span from the service
 * gateway and shows them a page at a time in a repeater. A search passes both times through
 * ToClientUniversalTime, stores the resulting data set in session under "dsDutySummary" and resets
 * the page index kept in view state. The previous and next links rebind from that cached set and
 * do not query again. Every load hides the repeater and pager, so they reappear only when a
 * handler in the same request binds rows. Cancel resets the pickers and raises ButtonClickEvent to
 * the host.
 */
using System;
using System.Linq;
using System.Web.UI;
using ServicesGateway;
using CommonUiInfrastructure.Utilities;
using CommonUiInfrastructure.Helpers;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using CommonInfrastructure.Utilities;
using System.Collections.Specialized;
using eyeShareService.DataEntities;
using eyeShareService.ServiceInterface;
using Telerik.Web.UI;

public class SummaryDutyView : System.Web.UI.UserControl
{
    protected global::System.Web.UI.WebControls.Label lblNote;
    protected global::Telerik.Web.UI.RadDateTimePicker txtStartDateTime;
    protected global::System.Web.UI.WebControls.RequiredFieldValidator txtStartDateTimeValidator;
    protected global::Telerik.Web.UI.RadDateTimePicker txtEndDateTime;
    protected global::System.Web.UI.WebControls.RequiredFieldValidator txtEndDateTimeValidator;
    protected global::System.Web.UI.WebControls.CustomValidator dateCompareValidator;
    protected global::System.Web.UI.WebControls.Label lblMessage;
    protected global::System.Web.UI.WebControls.Repeater repDutyDetails;
    protected global::System.Web.UI.WebControls.LinkButton lnkPrev;
    protected global::System.Web.UI.WebControls.Label lblPages;
    protected global::System.Web.UI.WebControls.LinkButton lnkNext;
    protected global::System.Web.UI.WebControls.Panel pnlPaging;
    protected global::System.Web.UI.HtmlControls.HtmlInputButton btnCancel;
    protected global::System.Web.UI.WebControls.Button btnSearch;

    #region Events and Delegates
    public delegate void ButtonEventDelegate(object from, UserControlEventArgs args);
    /// <summary>
    /// Handlers added through ButtonClickEvent accumulate here, and OnUserControlButtonClicked
    /// invokes them; null means nobody has subscribed.
    /// </summary>
    private ButtonEventDelegate bo;
    // Button event
    public event ButtonEventDelegate ButtonClickEvent
    {
        add
        {
            bo += value;
        }
        remove
        {
            bo -= value;
        }
    }
    #endregion

    protected void Page_Init(object sender, EventArgs e)
    {
        // The page must host a ScriptManager, because GetCurrent returns null without one and this
        // call uses its result directly.
        ScriptManager.GetCurrent(this.Page).Scripts.Add(new ScriptReference("~/Scripts/SummaryDutyDetailsView.js"));
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        // Handlers are attached again on every request, because event wiring is not kept across
        // postbacks.
        repDutyDetails.PreRender += new EventHandler(repDutyDetails_PreRender);
        repDutyDetails.Load += new EventHandler(repDutyDetails_Load);
        // Hidden by default on each load; SetUpPagedRepeaterDataBinding shows them again when a
        // postback handler binds at least one row.
        pnlPaging.Visible = false;
        repDutyDetails.Visible = false;
    }

    void repDutyDetails_PreRender(Object sender, EventArgs e)
    {
        // Startup scripts registered with the same type and key are added once, so repeated
        // PreRender calls do not queue fixLinksForIE twice.
        ScriptManager.RegisterStartupScript(repDutyDetails, repDutyDetails.GetType(), "fixIELinks", "fixLinksForIE();", true);
    }

    protected void Page_PreRender(object sender, EventArgs e)
    {
        if (this.Visible)
        {
            object param = this.Page.Request.Form["__EVENTTARGET"];
            // The pickers are reset only when the postback target's name contains
            // tbSchedulerAction; other postbacks keep the times the user entered.
            if ((param != null) && !String.IsNullOrEmpty(param.ToString()) && param.ToString().Contains("tbSchedulerAction"))
            {
                InitControls();
            }
        }
    }


    protected void btnCancel_Click(object sender, EventArgs e)
    {
        CleanControls();

        // The arguments carry the cancel button's ID, so a host handling several buttons can tell
        // which one fired.
        UserControlEventArgs args = new UserControlEventArgs(this.btnCancel.ID, null);
        OnUserControlButtonClicked(args);
    }
    

    public void CleanControls()
    {
        // Unlike InitControls, this also removes the "dsDataFormat" session entry, while the
        // cached "dsDutySummary" set stays in session.
        this.txtStartDateTime.SelectedDate = DateTime.Now;
        this.txtEndDateTime.SelectedDate = DateTime.Now.AddHours(1);
        SessionHelper.RemoveValueFromSession("dsDataFormat");
        this.lblMessage.Text = "";
    }

    protected void btnSearch_Click(object sender, EventArgs e)
    {
        lblMessage.Text = "";

        // Each time is rebuilt with seconds and smaller parts set to zero, so 14:05:42 becomes
        // 14:05:00 and equal minutes compare equal. SelectedDate.Value throws if a picker has no
        // date.
        DateTime startTime = new DateTime(this.txtStartDateTime.SelectedDate.Value.Year, this.txtStartDateTime.SelectedDate.Value.Month, this.txtStartDateTime.SelectedDate.Value.Day, this.txtStartDateTime.SelectedDate.Value.Hour, this.txtStartDateTime.SelectedDate.Value.Minute, 0);        
        DateTime endTime = new DateTime(this.txtEndDateTime.SelectedDate.Value.Year, this.txtEndDateTime.SelectedDate.Value.Month, this.txtEndDateTime.SelectedDate.Value.Day, this.txtEndDateTime.SelectedDate.Value.Hour,this.txtEndDateTime.SelectedDate.Value.Minute, 0);   

        // An equal start and end is accepted, while a reversed range shows a message and the
        // service is not called.
        if (DateTime.Compare(startTime, endTime) <= 0)
        {
            dsDutySummaryView ds = eyeShareServiceGateway.GetDutyDataByTimeFrame(startTime.ToClientUniversalTime(), endTime.ToClientUniversalTime());

            // Kept in session so the paging links can rebind without calling the service again.
            SessionHelper.SetValueToSession("dsDutySummary", ds);

            // A new search always starts from the first page.
            CurrentPage = 0;

            SetUpPagedRepeaterDataBinding(ds);

        }
        else
        {
            lblMessage.Visible = true;
            lblMessage.Text = string.Format("Start time:{0} must be less than or equal to end time:{1}", startTime.ToString("dd/MM/yyyy HH:mm"), endTime.ToString("dd/MM/yyyy HH:mm"));            
        }
    }
    protected void OnUserControlButtonClicked(UserControlEventArgs args)
    {
        if (bo != null)
        {
            bo(this, args);
        }
    }

    /// <summary>
    /// Zero-based page index kept in view state so it survives postbacks; it reads 0 until first
    /// set.
    /// </summary>
    public int CurrentPage
    {
        get
        {
            object o = this.ViewState["_CurrentPage"];
            if (o == null)
                return 0;
            else
                return (int)o;
        }
        set
        {
            this.ViewState["_CurrentPage"] = value;
        }
    }

    private void SetUpPagedRepeaterDataBinding(dsDutySummaryView ds)
    {
        // Set repeater's datasource as the the current page of data to display.
        PagedDataSource pageDs = new PagedDataSource();
        pageDs.DataSource = ds.DutiesSearchResult.DefaultView;
        pageDs.AllowPaging = true;
        // Rows per page come from the application's "GeneralSettings" collection, with 10 passed
        // as the fallback.
        pageDs.PageSize = CommonUtilities.ConvertToTemplate<int>(((NameValueCollection)Application["GeneralSettings"])["DefaultNumberOfRowsPerPage"], 10);
        pageDs.CurrentPageIndex = CurrentPage;
        // The label is one-based: CurrentPage 0 with 25 rows at 10 per page reads "Page 1 of 3".
        lblPages.Text = "Page " + (CurrentPage + 1).ToString() + " of " + pageDs.PageCount.ToString();
        // Disabling the links at either end is what keeps the paging handlers from moving
        // CurrentPage past the first or last page.
        lnkPrev.Enabled = !pageDs.IsFirstPage;
        lnkNext.Enabled = !pageDs.IsLastPage;
        repDutyDetails.DataSource = pageDs;
        repDutyDetails.DataBind();
        // An empty result hides the repeater and pager again and shows a message.
        if (repDutyDetails.Items.Count == 0)
        {
            lblMessage.Text = "No matching results.";
            repDutyDetails.Visible = false;
            pnlPaging.Visible = false;
        }
        else
        {
            repDutyDetails.Visible = true;
            pnlPaging.Visible = true;
        }
    }
    
    #region Private Methods
    
    /// <summary>
    /// Set default Values for TextBox controls
    /// </summary>
    private void InitControls()
    {
        lblMessage.Text = "";
        this.txtStartDateTime.SelectedDate = DateTime.Now;
        this.txtEndDateTime.SelectedDate = DateTime.Now.AddHours(1);

        txtStartDateTime.Focus();
    }


    protected new System.Web.Profile.DefaultProfile Profile
    {
        get
        {
            return ((System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }

    protected new ASP.global_asax ApplicationInstance
    {
        get
        {
            return ((ASP.global_asax)(this.Context.ApplicationInstance));
        }
    }

    

    /// <summary>
    /// Formats a bound DateTime as a short time after ToClientLocalTime; any other value is
    /// returned as its own ToString text.
    /// </summary>
    protected static string getLocalHour(object dt)
    {
        if (dt is DateTime)
        {
            DateTime localTime = (DateTime.Parse(dt.ToString())).ToClientLocalTime();

            return localTime.ToShortTimeString();
        }
        else
        {
            return dt.ToString();
        }
    }

    /// <summary>
    /// Same as getLocalHour, but returns the short date.
    /// </summary>
    protected static string getLocalDate(object dt)
    {
        if (dt is DateTime)
        {
            DateTime localTime = (DateTime.Parse(dt.ToString())).ToClientLocalTime();

            return localTime.ToShortDateString();
        }
        else
        {
            return dt.ToString();
        }
    }

    /// <summary>
    /// Returns a CSS display value: "block" when the level converts to the Admin value, otherwise
    /// "none"; -1 is passed as the conversion fallback.
    /// </summary>
    protected static string DisplayByUserLevel(object level)
    {
        if (CommonUtilities.ConvertToTemplate<int>(level, -1) == (int)UserModule.UserLevelType.Admin)
        {
            return "block";
        }

        return "none";
    }
    /// <summary>
    /// Same test as DisplayByUserLevel, but it yields the class name doShow or doHide.
    /// </summary>
    protected static string ClassByUserLevel(object level)
    {
        if (CommonUtilities.ConvertToTemplate<int>(level, -1) == (int)UserModule.UserLevelType.Admin)
        {
            return "doShow";
        }


        return "doHide"; 
    }

    /// <summary>
    /// Gives a grid row the id row_N and mouse handlers that switch between the hover style and the
    /// row's own style. For row 3 in the Alternate state, mouseout passes row_3 and
    /// GridViewAlternatingRowStyle. Combined states such as Alternate with Edit match neither case
    /// and pass an empty style.
    /// </summary>
    private void SetRowBehaviour(GridViewRowEventArgs e)
    {
        string style = string.Empty;
        string selectedStyle = "GridViewRowSelectedStyle";
        string hoverStyle = "GridViewRowOverStyle";

        switch (e.Row.RowState)
        {
            case DataControlRowState.Normal:
                style = "GridViewRowStyle";
                break;
            case DataControlRowState.Alternate:
                style = "GridViewAlternatingRowStyle";
                break;
        }

        e.Row.Attributes["id"] = string.Format("row_{0}", e.Row.RowIndex);
        e.Row.Attributes["onmouseover"] = string.Format("SetRowHighlightInGridView ( 'row_{0}','{1}','{2}' );", e.Row.RowIndex, hoverStyle, selectedStyle);
        e.Row.Attributes["onmouseout"] = string.Format("DisableRowHighlightInGrisView ( 'row_{0}','{1}','{2}' );", e.Row.RowIndex, style, selectedStyle);
    }

    #endregion
    #region Public Properties

    private string title;
    public string Title
    {
        get { return this.title; }
        set { this.title = value; }
    }

    #endregion




    protected void repDutyDetails_Load(object sender, EventArgs e)
    {
        // Queues registerTogglers to run on the client under its own key each time the repeater
        // loads.
        ScriptManager.RegisterStartupScript(repDutyDetails, repDutyDetails.GetType(), "registerTogglers", "registerTogglers();", true);
    }
    protected void lnkPrev_Click(object sender, EventArgs e)
    {
        // Paging reads the session copy, and if the session no longer holds it, the click does
        // nothing.
        dsDutySummaryView ds = SessionHelper.GetValueFromSession<dsDutySummaryView>("dsDutySummary");
        if (ds == null)
            return;
        // The index is not bounds-checked here; only the Enabled state set during binding limits
        // it.
        CurrentPage -= 1;
        SetUpPagedRepeaterDataBinding(ds);
    }
    protected void lnkNext_Click(object sender, EventArgs e)
    {
        dsDutySummaryView ds = SessionHelper.GetValueFromSession<dsDutySummaryView>("dsDutySummary");
        if (ds == null)
            return;
        CurrentPage += 1;
        SetUpPagedRepeaterDataBinding(ds);
    }
}
