/// <summary>
/// The controls that the markup of UserDetails declares.
/// </summary>
public partial class UserDetails {

    protected global::System.Web.UI.HtmlControls.HtmlTableRow SelectUserRow;
    protected global::System.Web.UI.WebControls.DropDownList ddlUsers;
    protected global::System.Web.UI.WebControls.TextBox txtUserName;
    protected global::System.Web.UI.WebControls.TextBox txtFirstName;
    protected global::System.Web.UI.WebControls.TextBox txtLastName;
    protected global::System.Web.UI.WebControls.TextBox txtEmail;
    protected global::System.Web.UI.WebControls.TextBox txtPhoneNumber;
    protected global::System.Web.UI.WebControls.TextBox txtMobileNumber;
    protected global::System.Web.UI.WebControls.TextBox txtMobileNumber2;
    protected global::System.Web.UI.WebControls.TextBox txtHomePhoneNumber;
    protected global::System.Web.UI.WebControls.TextBox txtWorkPhoneNumber;
    protected global::System.Web.UI.WebControls.TextBox txtOfficeLocation;
    protected global::System.Web.UI.WebControls.TextBox txtEmployeeNumber;
    protected global::System.Web.UI.WebControls.TextBox txtDescription;
    protected global::System.Web.UI.WebControls.TextBox txtSite;
    protected global::System.Web.UI.WebControls.TextBox txtSkypeName;
    protected global::System.Web.UI.WebControls.TextBox txtsmsLength;
    protected global::System.Web.UI.WebControls.DropDownList ddlRole;
    protected global::System.Web.UI.HtmlControls.HtmlGenericControl spanUserColor;
    protected global::System.Web.UI.WebControls.Button btnOk;
    protected global::System.Web.UI.HtmlControls.HtmlInputButton btnCancel;
}
