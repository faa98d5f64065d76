/*
 * Base page that loads LoggedInUserState from session during Init, so derived pages can read it in
 * Page_Load. It writes the state back on request, and counts a user as logged in when that session
 * value is present.
 */
using System;
using System.Web;
using System.Web.UI;

using eyeShareUiInfrastructure.State;
using CommonUiInfrastructure.Helpers;

public class BasePage : System.Web.UI.Page
{
    public UserState userState;
    public LoggedInUserState loggedInUserState;

    protected override void OnInit(EventArgs e)
    {
        // Init runs before Load, so the field is set, possibly to null, before any derived
        // Page_Load reads it.
        this.loggedInUserState = SessionHelper.GetValueFromSession<LoggedInUserState>("LoggedInUserState");
        base.OnInit(e);
    }

    protected override void OnLoad(EventArgs e)
    {
        base.OnLoad(e);
    }

    public void SaveLoggedInState()
    {
        SessionHelper.SetValueToSession("LoggedInUserState", this.loggedInUserState);
    }

    public bool IsUserLoggedIn()
    {
        return !(SessionHelper.IsSessionValueNull("LoggedInUserState"));
    }
}
