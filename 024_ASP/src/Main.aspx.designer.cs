/// <summary>
/// The controls that the markup of Main declares.
/// </summary>
public partial class Main {

    protected global::System.Web.UI.ScriptManager ScriptManager1;
    protected global::System.Web.UI.UpdatePanel CentralPanel;
    protected global::Syncfusion.Web.UI.WebControls.Tools.TreeView TreeView1;
    protected global::System.Web.UI.HtmlControls.HtmlGenericControl lblDutyName;
    protected global::System.Web.UI.WebControls.Panel pnlScroller;
    protected global::Lorlano.Net.StateBag sb2;
    protected global::Actions tbActions;
    protected global::GeneralInfo tbGeneralInfo;
    protected global::Navigation tbNavigation;
    protected global::About ucAbout;
    protected global::GridViewDuty ucDutyGrid;
    protected global::DutyManagement ucDutyManagement;
    protected global::SummaryDutyView ucDutySummaryView;
    protected global::ShiftScheduling ucRadScheduler;
    protected global::ShiftAssignment ucShiftAssignment;
    protected global::UserDetails ucUserDetails;
    protected global::System.Web.UI.HtmlControls.HtmlInputHidden hiddenIsChange;
    protected global::Syncfusion.Web.UI.WebControls.Shared.WaitingPopup WaitingPopup1;
}
