/*
 * Fills the navigation toolbar according to login state and turns toolbar clicks into a public
 * event. On each Page_Load it registers a startup script defining NavigationToolBarItemSelect,
 * which sends the browser to the login or logout page when "Sign in" or "Sign Out" is selected. It
 * then adds a disabled greeting, a disabled separator image and a sign-in or sign-out item. The
 * toolbar and its looks are fields filled by the derived control before load. The hosting page is
 * expected to derive from BasePage, since the as-cast result is used without a null check.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using CommonUiInfrastructure.Helpers;
using eyeShareService.DataEntities;
using System.Text;

using Syncfusion.Web.UI.WebControls.Tools;


public class Navigation : System.Web.UI.UserControl
{
    /// <summary>
    /// Signature of ToolbarItemClick handlers; the sender is this control, not the toolbar.
    /// </summary>
    public delegate void ToolbarItemDelegate(object from,
        ToolBarControl.ToolBarCommandEventArgs args);

    protected ToolBarItemLook lookcommon;
    protected ToolBarItemLook tb1svlookempty;
    protected ToolBar tbNavigation;

    protected void Page_Load(object sender, EventArgs e)
    {
        InitControls();
    }

    private void AddToolBarItemsAccordingToLoginStatus()
    {
        BasePage page = this.Page as BasePage;
        ToolBarItem[] items = null;

        // Both branches build three items; only the greeting punctuation, the separator text and
        // the last item's text differ.
        if (page.IsUserLoggedIn())
        {
            items = new ToolBarItem[3];
            items[0] = CreateToolBarItem(
                string.Format("Welcome, {0}", GetFullName()),
                "", "lookcommon", "", ToolBarControl.AppearanceMode.TextOnly, ToolBarControl.TextPosition.Bottom);
            items[0].Disabled = true;
            items[0].ID = "noButton";

            // The separator text differs from the logged-out branch's "seperator", so the Find
            // check below treats the two as separate items.
            items[1] = CreateToolBarItem("seperator2", "", "", "~/Images/ToolBar/Images/seperator.gif",
                ToolBarControl.AppearanceMode.Default, ToolBarControl.TextPosition.Bottom);
            items[1].Disabled = true;
            items[1].ID = "noButton";
            
            // This text must match the "Sign Out" case in the client script exactly, or selecting
            // it will not redirect.
            items[2] = CreateToolBarItem("Sign Out", "Sign Out", "lookcommon", "",
                ToolBarControl.AppearanceMode.TextOnly, ToolBarControl.TextPosition.Bottom);
        }
        else
        {
            items = new ToolBarItem[3];
            items[0] = CreateToolBarItem(
                string.Format("Welcome {0}", GetFullName()), "", "lookcommon", "",
                ToolBarControl.AppearanceMode.TextOnly, ToolBarControl.TextPosition.Bottom);
            items[0].Disabled = true;
            items[0].ID = "noButton";

            items[1] = CreateToolBarItem("seperator", "", "", "~/Images/ToolBar/Images/seperator.gif",
                ToolBarControl.AppearanceMode.Default, ToolBarControl.TextPosition.Bottom);
            items[1].Disabled = true;
            items[1].ID = "noButton";

            items[2] = CreateToolBarItem("Sign in", "Sign in", "lookcommon", "",
                ToolBarControl.AppearanceMode.TextOnly, ToolBarControl.TextPosition.Bottom);
        }

        // Items are matched by text so repeated loads add nothing already present; since the
        // greeting holds the name, "Welcome, Ann Lee" and "Welcome Anonymous" count as different
        // items.
        for (int i = 0; i < items.Length; i++)
        {
            if (tbNavigation.Items.Find(items[i].Text) == null)
                this.tbNavigation.Items.Add(items[i]);
        }
    }

    private ToolBarItem CreateToolBarItem(string text, string toolTip, string look, string imagePath,
        ToolBarControl.AppearanceMode mode, ToolBarControl.TextPosition position)
    {
        ToolBarItem item = new ToolBarItem();
        item.AppearanceMode = mode;
        item.ImagePath = imagePath;
        item.Look = look;
        item.Text = text;
        item.TextWrap = false;
        item.ToolTip = toolTip;

        // Callers here pass only TextOnly or Default, so the position argument is never applied.
        if (mode == ToolBarControl.AppearanceMode.ImageAndText)
            item.TextPosition = position;

        return item;
    }

    private string BuildClientScript()
    {
        StringBuilder clientScript = new StringBuilder();

        // The generated function switches on the selected item's text and, for the two sign items,
        // sets window.location and returns false.
        clientScript.Append("function NavigationToolBarItemSelect(oitem) {\n\r");
        clientScript.Append("if (oitem.Text != '') {\n\r"); 
        clientScript.Append("switch (oitem.Text) {\n\r");
        clientScript.Append("case \"Sign in\":\n\r");
        // URLs are resolved on the server when the script is built and embedded as quoted
        // literals.
        clientScript.AppendFormat("window.location = '{0}';\n\r", NavigationHelper.GetAbsoluteUrl("/Pages/Login.aspx"));
        clientScript.Append("return false; \n\r ");
        clientScript.Append("break;\n\r");
        clientScript.Append("case \"Sign Out\":\n\r");
        clientScript.AppendFormat("window.location = '{0}';\n\r", NavigationHelper.GetAbsoluteUrl("/Pages/Logout.aspx"));
        clientScript.Append("return false; \n\r ");
        clientScript.Append("\n\r break;\n\r");
        clientScript.Append("default:\n\r  break;\n\r } \n\r } \n\r } \n\r");

        return clientScript.ToString();
    }

    /// <summary>
    /// Returns the dataset stored in session under "AccountDataSet", or null when that session
    /// value is null.
    /// </summary>
    private dsAccount GetAccountDataSet()
    {
        dsAccount result = null;

        if (!SessionHelper.IsSessionValueNull("AccountDataSet"))
        {
            result = SessionHelper.GetValueFromSession<dsAccount>("AccountDataSet");
        }

        return result;
    }

    /// <summary>
    /// Yields "First Last" from the account row when logged in, "Unknown" if that row is null, and
    /// "Anonymous" when not logged in.
    /// </summary>
    private string GetFullName()
    {
        BasePage page = this.Page as BasePage;
        string result = string.Empty;

        if (page.IsUserLoggedIn())
        {
            dsAccount.AccountsRow userAccountRow = page.loggedInUserState.UserAccountRow;

            if (userAccountRow != null)
            {
                result = string.Format("{0} {1}", userAccountRow.FName, userAccountRow.LName);
            }
            else
            {
                result = "Unknown";
            }
        }
        else
        {
            result = "Anonymous";
        }

        return result;
    }

    private void InitControls()
    {
        // The script is registered before items are added and defines the handler named by the
        // toolbar's ClientSideOnItemSelect.
        ClientScriptHelper.RegisterStartupScript(this.Page, this.GetType(), "NavigationScript",
            BuildClientScript(), true);

        AddToolBarItemsAccordingToLoginStatus();
    }

    protected void tbNavigation_Click(object sender, ToolBarControl.ToolBarCommandEventArgs e)
    {
        OnToolBarItemClicked(e);
    }

    public event ToolbarItemDelegate ToolbarItemClick;

    protected void OnToolBarItemClicked(ToolBarControl.ToolBarCommandEventArgs args)
    {
        // The null check makes a click with no subscribers a no-op.
        if (ToolbarItemClick != null) ToolbarItemClick(this, args);
    }
}
