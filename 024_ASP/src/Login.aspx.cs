/*
 * Runs the login page. Every load runs configuration and license checks, clears session state on
 * first display, sets focus, shows a timeout panel when the query string asks for it, and turns
 * off response caching. On the login button, the account is looked up by user name. The entered
 * password is then checked against a stored SHA512 hash or against Active Directory, chosen by an
 * application setting and by whether the account has a directory ID. Success stores the account
 * row in session and redirects to Main.aspx; failure shows a generic error.
 */
using System;
using System.Web;
using System.Web.Profile;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using eyeShareUiInfrastructure.State;
using ServicesGateway;
using CommonUiInfrastructure.Helpers;
using System.Security.Cryptography;
using System.Collections.Specialized;
using eyeShareService.DataEntities;

public class Login : System.Web.UI.Page
{
    #region Properties
    protected ScriptManager ScriptManager1;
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
    protected System.Web.UI.WebControls.LinkButton lbAnnonLogin;
    protected System.Web.UI.WebControls.Label lblCopyright;
    protected System.Web.UI.WebControls.TextBox tbDateFormat;
    protected HtmlForm form1;

    #region The following properties are added for strongly typed scripting
    /// <summary>
    /// The cast throws InvalidCastException if the configured profile is of another type.
    /// </summary>
    protected DefaultProfile Profile
    {
        get
        {
            return (DefaultProfile)Context.Profile;
        }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return (ASP.global_asax)Context.ApplicationInstance;
        }
    }
    #endregion


    #endregion Properties


    #region LifeCycle

    /// <summary>
    /// Runs on every request, postbacks included, so configuration and the license check come
    /// before any button handling. Session is cleared only on the first non-postback load, so the
    /// login click's postback keeps its session.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        ConfigModule cm = new ConfigModule();
        cm.DoInit();
        cm.CheckLicense(); //check if our product is enabled with valid license

        if (!Page.IsPostBack)
        {
            SessionHelper.RemoveAllValuesFromSession();
        }

        // After a failed login postback the user name still has text, so focus moves to the
        // password box instead.
        if (string.IsNullOrEmpty(txtUsername.Text))
        {
            //Always keep cursor focused in user name field
            txtUsername.Focus();
        }
        else
        {
            txtPassword.Focus();
        }

        string sessionOver = Request.QueryString["sessionover"];
        // Only the exact, case-sensitive value "1" shows the panel; "true" or a missing parameter
        // hides it.
        if (sessionOver != null && sessionOver.Equals("1"))
        {
            pnlSessionTimeout.Visible = true;
        }
        else
        {
            pnlSessionTimeout.Visible = false;
        }

        DisablePageCaching(Page);

    }

    protected void Page_PreRender(object sender, EventArgs e)
    {
        // Sends the browser's UTC offset in minutes to a client-side service; the "tz" key keeps
        // the script from being registered twice on one page.
        ScriptManager.RegisterStartupScript(Page, Page.GetType(), "tz", "TimeZoneService.SetTimeZoneOffset(new Date().getTimezoneOffset());", true);
    }
    #endregion LifeCycle



    #region Utils

    /// <summary>
    /// An admin account is always checked against the stored hash, whatever the configured method.
    /// Other accounts follow the application setting.
    /// </summary>
    private bool AuthenticateUser(string userName, string enteredPassword, string savedPassword, bool isAdmin, string adId)
    {
        string errMsg = string.Empty;
        
        if (isAdmin)
            return AuthenticateToEyeShare(userName, enteredPassword, savedPassword, ref errMsg);

        //else if Normal User, use the Authentication Method
        bool retAuth = false;
        NameValueCollection values = Application.Get("ApplicationSettings") as NameValueCollection;
        // The setting is lowercased, so "Mixed Mode" matches. Any unlisted value falls to default
        // and returns false.
        string authMethod = values.Get("ActiveDirectoryAuthentication").ToLower();
        switch (authMethod)
        {
            case "eyeshare":
                retAuth = AuthenticateToEyeShare(userName, enteredPassword, savedPassword, ref errMsg);
                break;
            case "active directory":
                retAuth = AuthenticateToAD(userName, enteredPassword, ref errMsg);
                break;
            // An empty directory ID means a local account checked by hash; any other value sends
            // the check to the directory.
            case "mixed mode":
                //If not an AD User
                if (adId.Equals(string.Empty))
                    retAuth = AuthenticateToEyeShare(userName, enteredPassword, savedPassword, ref errMsg);
                else
                    retAuth = AuthenticateToAD(userName, enteredPassword, ref errMsg);
                break;
            default:
                errMsg = "Unknown Authentication method, unable to authenticate";
                break;
        }
        return retAuth;
    }

    private bool AuthenticateToAD(string userName, string enteredPassword, ref string errMsg)
    {
        NameValueCollection values = Application.Get("ApplicationSettings") as NameValueCollection;
        eyeShareActiveDirectory.ActiveDirectory adObj = new eyeShareActiveDirectory.ActiveDirectory();
        // The directory call returns text. "true" in any casing means success, and any other text
        // is kept as the failure reason.
        string retVal = adObj.IsUserAuthenticated(values.Get("ActiveDirectoryDomain"), userName, enteredPassword, values.Get("ActiveDirectoryServerIP"));
        if (retVal.ToLower().Equals("true"))
            return true;
        else
        {
            errMsg = retVal;
            return false;
        }
    }

    private bool AuthenticateToEyeShare(string userName, string enteredPassword, string savedPassword, ref string errMsg)
    {
        eyeShare_Encr.eyeShare_Encr enc = new eyeShare_Encr.eyeShare_Encr();
        // Hashes the entered password with SHA512 and compares it with the stored value.
        bool authResult = enc.VerifyHash(enteredPassword, "SHA512", savedPassword);
        if (!authResult)
            errMsg = "EyeShare authentication failed for user " + userName;
        return authResult;
    }

    private void DisablePageCaching(Page page)
    {
        // Disable page caching just in case this page is loaded each time.
        page.Response.Cache.SetExpires(DateTime.Now.AddDays(-30));
        page.Response.Cache.SetCacheability(HttpCacheability.NoCache);
        page.Response.Cache.SetNoServerCaching();
        page.Response.Cache.SetNoStore();
    }

    #endregion

    #region Events

    protected void btnLogin_Click(object sender, EventArgs e)
    {
        lblLoginError.Visible = false;
        bool authResult = false;
        bool isAdmin = false;
        dsAccount account = null;
        string userName = txtUsername.Text;
        string enteredPassword = txtPassword.Text;
        // If either field is empty, nothing happens and the error label stays hidden.
        if (!string.IsNullOrEmpty(userName) && !string.IsNullOrEmpty(enteredPassword))
        {
            account = eyeShareServiceGateway.GetUserForLogin(userName);  
            if (account != null)
            {
                if (account.Accounts.Count > 0)
                {
                    // A user number of 1 marks the admin, which forces the hash check.
                    isAdmin = account.Accounts[0].Unumber == 1 ? true : false;
                    // Only the first returned account row is used. If several rows match the name,
                    // the rest are ignored.
                    authResult = AuthenticateUser(userName, enteredPassword, account.Accounts[0].Password1, isAdmin, account.Accounts[0].ActiveDirectoryID);
                }
            }
            
            if (authResult)
            {
                //Set Logged-in user in session
                LoggedInUserState loggedInUser = new LoggedInUserState();
                // authResult can be true only when account is non-null and has a row, so indexing
                // row zero is reached only in that case.
                loggedInUser.UserAccountRow = account.Accounts[0];
                SessionHelper.SetValueToSession("LoggedInUserState", loggedInUser);
                

                NavigationHelper.RedirectToUrl(Page.Response, "Main.aspx", true);
            }
            else
            {
                lblLoginError.Text = "Unable to login. Error in username or password.";
                lblLoginError.Visible = true;
            }
        }
    }

    protected void lbAnnonLogin_Click(object sender, EventArgs e)
    {
        // Passing false to Redirect sets the redirect without ending the response, so the rest of
        // the request still runs. The user arrives at Main.aspx with no logged-in state in
        // session.
        Session.Clear();
        Response.Redirect("Main.aspx", false);
    }

    #endregion Events


}
