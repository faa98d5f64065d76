/// <summary>
/// The controls that the markup of DutyManagement declares.
/// </summary>
public partial class DutyManagement {

    protected global::System.Web.UI.HtmlControls.HtmlGenericControl lblDutyName;
    protected global::System.Web.UI.HtmlControls.HtmlGenericControl lblDescription;
    protected global::System.Web.UI.WebControls.DropDownList ddlSite;
    protected global::System.Web.UI.WebControls.CheckBox chkSunFollower;
    protected global::System.Web.UI.HtmlControls.HtmlSelect ddlTimeFrames;
    protected global::System.Web.UI.HtmlControls.HtmlInputText txtUserName;
    protected global::System.Web.UI.WebControls.ListBox lbfoundUsers;
    protected global::System.Web.UI.WebControls.ListBox lbExistedUsers;
    protected global::System.Web.UI.WebControls.ListBox lbDutySupervisors;
    protected global::System.Web.UI.WebControls.Button btnOk;
    protected global::System.Web.UI.HtmlControls.HtmlInputButton btnCancel;
}
