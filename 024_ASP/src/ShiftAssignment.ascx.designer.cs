/// <summary>
/// The controls that the markup of ShiftAssignment declares.
/// </summary>
public partial class ShiftAssignment {

    protected global::System.Web.UI.WebControls.DropDownList ddlUsers;
    protected global::System.Web.UI.WebControls.DropDownList ddlUserLevel;
    protected global::Telerik.Web.UI.RadDatePicker txtStartDate;
    protected global::Telerik.Web.UI.RadDatePicker txtEndDate;
    protected global::System.Web.UI.WebControls.CheckBoxList cblDaysOfWeek;
    protected global::System.Web.UI.WebControls.Repeater repShifts;
    protected global::System.Web.UI.WebControls.RadioButtonList rblActionType;
    protected global::System.Web.UI.WebControls.Button btnOk;
    protected global::System.Web.UI.HtmlControls.HtmlInputButton btnCancel;
}
