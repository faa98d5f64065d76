/// <summary>
/// The controls of Pages/Login.aspx.
/// </summary>
public partial class Login
{
    protected System.Web.UI.HtmlControls.HtmlForm form1;
    protected System.Web.UI.ScriptManager ScriptManager1;
    protected System.Web.UI.WebControls.Panel pnlSessionTimeout;
    protected System.Web.UI.WebControls.Label lblUSerName;
    protected System.Web.UI.WebControls.TextBox txtUsername;
    protected System.Web.UI.WebControls.RequiredFieldValidator rfvUsername;
    protected AjaxControlToolkit.ValidatorCalloutExtender rfvUsernameE;
    protected System.Web.UI.WebControls.Label lblPassword;
    protected System.Web.UI.WebControls.TextBox txtPassword;
    protected System.Web.UI.WebControls.RequiredFieldValidator rfvPassword;
    protected AjaxControlToolkit.ValidatorCalloutExtender rfvPassowrdE;
    protected System.Web.UI.WebControls.Label lblLoginError;
    protected System.Web.UI.WebControls.Button btnLogin;
    protected System.Web.UI.WebControls.Label lblCopyright;
    protected System.Web.UI.WebControls.TextBox tbDateFormat;
}
