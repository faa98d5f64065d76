/*
 * Loads the logged-in user's state from session into a public field during page init, before the
 * base init runs. Derived pages can then write that state back to session, or check whether the
 * session entry exists at all.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

using CommonUiInfrastructure.Helpers;
using eyeShareUiInfrastructure.State;

public class BasePage : Page
{

    public eyeShareUiInfrastructure.State.UserState userState;
    public eyeShareUiInfrastructure.State.LoggedInUserState loggedInUserState;


    #region Protected Methods

    protected override void OnInit(EventArgs e)
    {
        loggedInUserState = SessionHelper.GetValueFromSession<LoggedInUserState>("LoggedInUserState");

        base.OnInit(e);
    }

    protected override void OnLoad(EventArgs e)
    {
        base.OnLoad(e);
    }
    #endregion

    #region Public Methods

    public void SaveLoggedInState()
    {
        SessionHelper.SetValueToSession("LoggedInUserState", loggedInUserState);
    }

    public bool IsUserLoggedIn()
    {
        // This checks the session entry itself, not the field, so it also reflects a save made
        // earlier in this request.
        return !SessionHelper.IsSessionValueNull("LoggedInUserState");
    }

    #endregion
}
