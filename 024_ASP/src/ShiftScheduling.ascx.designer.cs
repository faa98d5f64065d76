/// <summary>
/// The controls that the markup of ShiftScheduling declares.
/// </summary>
public partial class ShiftScheduling {

    protected global::Lorlano.Net.StateBag sbSched;
    protected global::SchedulerTypes tbSchedulerType;
    protected global::SchedulerActions tbSchedulerAction;
    protected global::System.Web.UI.WebControls.Panel pnlUserModification;
    protected global::System.Web.UI.WebControls.Panel pnlUserModification2;
    protected global::System.Web.UI.WebControls.DropDownList ddlUsers;
    protected global::System.Web.UI.WebControls.DropDownList ddlUserLevel;
    protected global::System.Web.UI.HtmlControls.HtmlInputHidden hidSiteDetails;
    protected global::System.Web.UI.WebControls.Label lblSiteDetails;
    protected global::System.Web.UI.WebControls.Label lblFromDate;
    protected global::System.Web.UI.WebControls.Label lblToDate;
    protected global::Telerik.Web.UI.RadCalendar RadCalendar1;
    protected global::System.Web.UI.WebControls.LinkButton lnkPrevPeriod;
    protected global::System.Web.UI.WebControls.LinkButton lnkNextPeriod;
    protected global::Telerik.Web.UI.RadScheduler RadScheduler1;
    protected global::System.Web.UI.WebControls.ObjectDataSource ShiftAssignmentDataSource;
    protected global::Syncfusion.Web.UI.WebControls.Shared.WaitingPopup schedWaiting;
}
