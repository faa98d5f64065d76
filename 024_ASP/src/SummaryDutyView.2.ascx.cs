using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using eyeShareUiInfrastructure;
using eyeShareService.DataEntities;
using EyeShareClient;
using CommonUiInfrastructure;
using General;
using System.Xml.Serialization;

/*This class is used to view the duty start time and end time based on the user login level*/
public partial class SummaryDutyView : ApplicationUserControl
{
    public delegate void dutySummaryClick(string username);

    public event dutySummaryClick dutySummaryClicked;

    #region PROPERTIES

    //Paging
    private int currentPage
    {
        // Reads 0 until a page has been stored, which first happens on initial load.
        get { if (ViewState["currentPage"] == null) { return 0; } else { return (int)ViewState["currentPage"]; } }
        set { ViewState["currentPage"] = value; }

    }


    public SummaryDutyView()
    {
        // The page size for every duty search comes from the base class maximum.
        MaximumNoOfDutyRetrieve = base.MaximumDutyNoRetrieved;

    }
    #endregion


    #region METHODS

    #region LOADING DATA

    //This method will be called when the control is loaded for the first time.
    private void setLoginInformation()
    {
        if (!this.IsPostBack)
        {
            currentPage = 1;

            populateHourlyStatus();

            //Update the date time pickers with default start date and time
            txtStartDateTime.SelectedDate = this.StartTime;
            txtEndDateTime.SelectedDate = this.EndTime;

            //Pass duty pager information
            this.DutyPager = this.searchDate();

            if (this.DutyPager != null)
            {
                DutyDetails = this.DutyPager.PagedItems;
            }

            //The date and time is saved in the ViewState, so that it can used for pagination purpose
            ViewState["startDate"] = txtStartDateTime.SelectedDate;
            ViewState["endDate"] = txtEndDateTime.SelectedDate;

            // The hour range is cleared on first load and set again only by a search with both
            // dates.
            ViewState["startHour"] = null;
            ViewState["endHour"] = null;

        }



    }

    private void initialiseVariables()
    {

    }

    private void populateHourlyStatus()
    {
        this.CommonInformationManager.SetHourlySystemStatus();


    }

    //The search methods will be called if the user clicks the search button
    private PagedData<DutyDetailsForContact> searchDate()
    {
        if (txtStartDateTime.SelectedDate != null && txtEndDateTime.SelectedDate != null)
        {
            // The default range is given in hours and converted to minutes, e.g. a start setting
            // of 2 gives now minus 120 minutes.
            ViewState["startHour"] = DateTime.Now.AddMinutes((-this.DefaultRangeStartHour * 60));
            ViewState["endHour"] = DateTime.Now.AddMinutes((this.DefaultRangeEndHour * 60));

            DateTime startTime = txtStartDateTime.SelectedDate.Value;
            DateTime endTime = txtEndDateTime.SelectedDate.Value;

            ViewState["startDate"] = startTime;
            ViewState["endDate"] = endTime;

            // The picker values are passed as UTC; ViewState keeps the local values for later
            // paging.
            return this.searchDate(startTime.ToUniversalTime(), endTime.ToUniversalTime());
        }
        else
        {
            // Either picker being empty sends the MinValue marker instead of a range.
            return this.searchDate(DateTime.MinValue, DateTime.MinValue);
        }

    }

    //Search for the duty contacts for the defined period
    private PagedData<DutyDetailsForContact> searchDate(DateTime startTime, DateTime endTime)
    {
        //Initialise the current page to 1
        currentPage = 1;

        // The old rows are cleared and paging disabled first, so a failed or empty search never
        // leaves stale results on screen.
        repDutyDetails.DataSource = null;
        repDutyDetails.DataBind();
        EnableControl(this.pnlPaging, false);

        // DateTime.MinValue marks a missing date; in that case, or with no executer, the list
        // stays cleared and null is returned.
        if (startTime != DateTime.MinValue && endTime != DateTime.MinValue)
        {
            if (this.GlobalExecuter != null)
            {
                // Always asks for page 1 with the configured maximum per page.
                return this.GlobalExecuter.SearchDutyContacts(startTime.ToUniversalTime(), endTime.ToUniversalTime(), 1, 0, this.MaximumNoOfDutyRetrieve);
            }
        }

        return null;

    }

    #endregion

    #region DUTY DETAILS

    /*This method is used to populate the duty details to the repeater panel*/
    public void PopulateDutyDetails(int pageNo)
    {
        //Initialise the current page
        currentPage = pageNo;

        // Only refetches when an earlier search produced a pager; after a null result or missing
        // dates, paging leaves the list as it is.
        if (this.DutyPager != null)
        {
            //Disable the pager panel
            EnableControl(this.pnlPaging, false);

            //Get the data for the current page
            this.DutyPager = this.GlobalExecuter.SearchDutyContacts(Convert.ToDateTime(ViewState["startDate"]).ToUniversalTime(), Convert.ToDateTime(ViewState["endDate"]).ToUniversalTime(), currentPage, 0, MaximumNoOfDutyRetrieve);

            if (this.DutyPager != null)
            {
                DutyDetails = this.DutyPager.PagedItems;
            }
            else
            {
                repDutyDetails.DataSource = null;
                repDutyDetails.DataBind();
            }
        }

    }

    #endregion

    #endregion


    #region EVENT HANDLERS

    //This event will be raised when repeater is binding the duty and user information.
    protected void repDutyDetails_Load(object sender, EventArgs e)
    {
        //Display the pageno and navigation                
        this.DowloadPageInformation(this.DutyPager, currentPage);
    }

    #region PAGE LOAD/PRE RENDER

    //It is the place where all the initialisation takes place
    protected void Page_Load(object sender, EventArgs e)
    {

        if (IsPostBack == false)
        {
            initialiseVariables();

            setLoginInformation();

            //Create view buttons for controlling the duty display
            createViewButtons();
        }

        //Update the duty details
        updateDutyViewOption();

    }

    #endregion

    #region BUTTON EVENTS

    //Will bee triggered when the search button is triggered
    protected void btnSearch_Click(object sender, EventArgs e)
    {

        //Initialise the current page
        currentPage = 1;

        btnSearch.Focus();

        this.DutyPager = this.searchDate();

        if (this.DutyPager != null)
        {
            DutyDetails = this.DutyPager.PagedItems;
        }

    }

    protected void btnViewOption_Click(object sender, EventArgs e)
    {
        PopulateDutyDetails(currentPage);
    }

    //Cancel and return to the previous screen
    protected void btnCancel_Click(object sender, System.EventArgs e)
    {
        if (Request.QueryString["prevscreen"] != null)
        {
            // With prevscreen present, the consultation view is told the return came from this
            // view; passing true ends the current response.
            HttpContext.Current.Response.Redirect("ConsultationView.aspx?scrnid=" + Request.QueryString["scrnid"] + "&prevscreen=dutyview", true);
        }
        else
        {
            HttpContext.Current.Response.Redirect("ConsultationView.aspx?scrnid=" + Request.QueryString["scrnid"], true);
        }

    }


    #endregion

    #region LINK EVENT

    //Displays the previous page information
    protected void lnkPrev_Click(object sender, System.EventArgs e)
    {
        // An empty argument falls back to page 1; a non-numeric one makes Convert.ToInt16 throw.
        currentPage = lnkPrev.CommandArgument != "" ? Convert.ToInt16(lnkPrev.CommandArgument) : 1;

        //Populate the duty details
        PopulateDutyDetails(currentPage);

    }

    //Displays the details information
    protected void lnkNext_Click(object sender, System.EventArgs e)
    {
        // Same fallback as the previous link: empty means page 1.
        currentPage = lnkNext.CommandArgument != "" ? Convert.ToInt16(lnkNext.CommandArgument) : 1;

        //Populate the duty details
        PopulateDutyDetails(currentPage);
    }

    #endregion

    //This method updates the duty types requested to be viewed
    private void updateDutyViewOption()
    {
        // The first load and postbacks both end in PopulateDutyDetails, the first through the view
        // option handler.
        if (!this.IsPostBack)
        {
            btnViewOption_Click(null, null);
        }
        else
        {
            PopulateDutyDetails(currentPage);
        }
    }

    #region DUTY COMMUNICATION METHOD

    /*This method will be called when a duty communication is selected from listevent form.
	we also be called from contact listevent users*/
    public static new void updateNewText(string username)
    {
        // Static, so the live instance is looked up; nothing happens if no SummaryDutyView control
        // is found.
        ApplicationUserControl summaryView = ApplicationUserControl.getControl(typeof(SummaryDutyView)) as ApplicationUserControl;

        if (summaryView != null)
        {

            ViewerRequest viewerRequest = summaryView.CommonInformationManager.SearchViewerRequest(username);

            // Values are downloaded only when a viewer request exists for the user.
            if (viewerRequest != null)
            {
                summaryView.GlobalExecuter.DownloadViewerValues(viewerRequest);
            }


        }
    }

    #endregion


    #endregion
    //Create view buttons for controlling the duty display
    private void createViewButtons()
    {

        List<DropDownListIndex> availableButtons = this.GlobalExecuter.GetAllowedDatabaseButtons();

        //Make all the shifts to viewable as there is no configuration
        availableButtons.Add(new DropDownListIndex(2, "06:00-14:00"));

        availableButtons.Add(new DropDownListIndex(3, "14:00-22:00"));

        availableButtons.Add(new DropDownListIndex(4, "22:00-06:00"));
    }
}
