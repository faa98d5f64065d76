using System;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Text;
using Syncfusion.Web.UI.WebControls.Tools;
using CommonUiInfrastructure.Helpers;

/// <summary>
/// navigation user control.
/// </summary>
public class Navigation : System.Web.UI.UserControl
{
    protected ToolBarItemLook lookcommon;
    protected ToolBarItemLook tb1svlookempty;
    protected ToolBar tbNavigation;

    /// <summary>
    /// Gets the profile.
    /// </summary>
    /// <value>The profile.</value>
    protected global::System.Web.Profile.DefaultProfile Profile
    {
        get
        {
            return (global::System.Web.Profile.DefaultProfile)Context.Profile;
        }
    }

    /// <summary>
    /// Gets the application instance.
    /// </summary>
    /// <value>The application instance.</value>
    protected global::ASP.global_asax ApplicationInstance
    {
        get
        {
            return (global::ASP.global_asax)Context.ApplicationInstance;
        }
    }
	//event which is raised when an item in the navigation bar is clicked
    public delegate void ToolbarItemDelegate(object from, Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarCommandEventArgs args);
    public event ToolbarItemDelegate ToolbarItemClick;

    /// <summary>
    /// Builds the child controls of the user control.
    /// </summary>
    protected override void FrameworkInitialize()
    {
        base.FrameworkInitialize();
        BuildControlTree();
    }

    /// <summary>
    /// Creates the navigation toolbar with its item looks.
    /// </summary>
    private void BuildControlTree()
    {
        tbNavigation = new ToolBar();
        tbNavigation.ApplyStyleSheetSkin(this.Page);
        tbNavigation.ID = "tbNavigation";
        tbNavigation.Locked = true;
        // This name must match the function emitted by BuildClientScript. It is registered as a
        // startup script under the key "NavigationScript" together with this control's type.
        tbNavigation.ClientSideOnItemSelect = "NavigationToolBarItemSelect(this)";
        tbNavigation.CustomCSS = "../../Style/Office2003WhiteToolBar.css";
        tbNavigation.ClientObjectId = "navToolBar";
        tbNavigation.EnableCallbacks = false;
        // With view state off, items are not restored on postback. They are rebuilt from the login
        // status on every load.
        tbNavigation.EnableViewState = false;
        tbNavigation.EnableTheming = false;

        // The four sets are active, pushed, default and hover, in that order. Items refer to this
        // look by the ID "lookcommon".
        lookcommon = CreateItemLook("lookcommon",
            CreateLookCssSet("White_Def_ImgCont", "White_Def_Img", "White_Active_ItemCSS", "White_Def_TextCell", "White_Def_TextCont"),
            CreateLookCssSet("White_Def_ImgCont", "White_Def_Img", "White_Pushed_ItemCSS", "White_Def_TextCell", "White_Def_TextCont"),
            CreateLookCssSet("White_Def_ImgCont", "White_Def_Img", "White_Def_ItemCSS", "White_Def_TextCell", "White_Def_TextCont"),
            CreateLookCssSet("White_Def_ImgCont", "White_Def_Img", "White_Hover_ItemCSS", "White_Def_TextCell", "White_Def_TextCont"));
        tbNavigation.ItemLooks.Add(lookcommon);

        // This look is added but no item created here refers to it.
        tb1svlookempty = CreateItemLook("tb1svlookempty",
            CreateLookCssSet("empty", "empty", "empty", "empty", "empty"),
            CreateLookCssSet("empty", "empty", "empty", "empty", "empty"),
            CreateLookCssSet("empty", "empty", "empty", "empty", "empty"),
            CreateLookCssSet("empty", "empty", "empty", "empty", "empty"));
        tbNavigation.ItemLooks.Add(tb1svlookempty);

        // A server Click is forwarded to page subscribers through ToolbarItemClick.
        tbNavigation.Click += new ToolBar.ClickEventHandler(tbNavigation_Click);

        // Adding the toolbar during FrameworkInitialize puts it in the control tree before
        // Page_Load. That lets InitControls fill its items and lets the Click event wire up on
        // postback.
        IParserAccessor parser = this;
        parser.AddParsedSubObject(tbNavigation);
        parser.AddParsedSubObject(new LiteralControl("\r\n    \r\n    \r\n  \r\n"));
    }

    /// <summary>
    /// Creates a toolbar item look.
    /// </summary>
    /// <param name="id">The id.</param>
    /// <param name="active">The active state.</param>
    /// <param name="pushed">The pushed state.</param>
    /// <param name="defaultState">The default state.</param>
    /// <param name="hover">The hover state.</param>
    /// <returns></returns>
    private ToolBarItemLook CreateItemLook(string id, ToolBarControl.ToolBarItemLookCSSSet active,
        ToolBarControl.ToolBarItemLookCSSSet pushed, ToolBarControl.ToolBarItemLookCSSSet defaultState,
        ToolBarControl.ToolBarItemLookCSSSet hover)
    {
        ToolBarItemLook look = new ToolBarItemLook();
        look.ID = id;
        look.StateDataActive = active;
        look.StateDataPushed = pushed;
        look.StateDataDefault = defaultState;
        look.StateDataHover = hover;
        return look;
    }

    /// <summary>
    /// Creates the css classes of a toolbar item look state.
    /// </summary>
    /// <param name="imageContainerCss">The image container css class.</param>
    /// <param name="imageCss">The image css class.</param>
    /// <param name="itemCss">The item css class.</param>
    /// <param name="textCellCss">The text cell css class.</param>
    /// <param name="textCss">The text css class.</param>
    /// <returns></returns>
    private ToolBarControl.ToolBarItemLookCSSSet CreateLookCssSet(string imageContainerCss, string imageCss,
        string itemCss, string textCellCss, string textCss)
    {
        ToolBarControl.ToolBarItemLookCSSSet cssSet = new ToolBarControl.ToolBarItemLookCSSSet();
        cssSet.ImageContainerCSSClass = imageContainerCss;
        cssSet.ImageCSSClass = imageCss;
        cssSet.ItemCSSClass = itemCss;
        cssSet.TextCellCSSClass = textCellCss;
        cssSet.TextCSSClass = textCss;
        return cssSet;
    }

	/// <summary>
	/// Handles the Load event of the Page control.
	/// </summary>
	/// <param name="sender">The source of the event.</param>
	/// <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
	protected void Page_Load(object sender, EventArgs e)
    {
        InitControls();
    }

    /// <summary>
    /// Add toolbaritems whose appearance is depends on the login status of the user.
    /// </summary>
    private void AddToolBarItemsAccordingToLoginStatus()
    {
        BasePage basePage = Page as BasePage;
        ToolBarItem[] items;

        // The hosting page must derive from BasePage. Otherwise basePage is null and this call
        // throws.
        if (basePage.IsUserLoggedIn())
        {
            // The signed-in layout is Who Is On Duty, Edit Profile, separator, welcome, separator
            // and Sign Out, so the array length must stay at six.
            items = new ToolBarItem[6];
            items[0] = CreateToolBarItem("Who Is On Duty", "Who Is On Duty", "lookcommon", "~/Images/Toolbar/Images/ShowDetails.gif", 
                ToolBarControl.AppearanceMode.TextImage, ToolBarControl.TextPosition.Right);
            items[1] = CreateToolBarItem("Edit Profile", "Edit Profile", "lookcommon", "~/Images/ToolBar/Images/editUserProfle.gif",
                ToolBarControl.AppearanceMode.TextImage, ToolBarControl.TextPosition.Right);
            items[2] = CreateToolBarItem("seperator1", "", "", "~/Images/ToolBar/Images/seperator.gif", 
                ToolBarControl.AppearanceMode.Image, ToolBarControl.TextPosition.Bottom);
            items[2].Disabled = true;
            // Every disabled display-only item shares the ID "noButton". Only enabled items carry
            // a distinct Text that the client and server tell apart.
            items[2].ID = "noButton";
            // For example, FName "Ana" and LName "Ruiz" give "Welcome, Ana Ruiz".
            items[3] = CreateToolBarItem(string.Format("Welcome, {0}", GetFullName()), "", "lookcommon", "", 
                ToolBarControl.AppearanceMode.Text, ToolBarControl.TextPosition.Bottom);
            items[3].Disabled = true;
            items[3].ID = "noButton";
            items[4] = CreateToolBarItem("seperator2", "", "", "~/Images/ToolBar/Images/seperator.gif",
                ToolBarControl.AppearanceMode.Image, ToolBarControl.TextPosition.Bottom);
            items[4].Disabled = true;
            items[4].ID = "noButton";
            items[5] = CreateToolBarItem("Sign Out", "Sign Out", "lookcommon", "", 
                ToolBarControl.AppearanceMode.Text, ToolBarControl.TextPosition.Bottom);      
        }
        else
        {
            items = new ToolBarItem[3];
            // A visitor always gets "Welcome Anonymous", with no comma, since GetFullName returns
            // "Anonymous" when no one is signed in.
            items[0] = CreateToolBarItem(string.Format("Welcome {0}", GetFullName()), "", "lookcommon", "", 
                ToolBarControl.AppearanceMode.Text, ToolBarControl.TextPosition.Bottom);
            items[0].Disabled = true;
            items[0].ID = "noButton";
            items[1] = CreateToolBarItem("seperator", "", "", "~/Images/ToolBar/Images/seperator.gif",
                ToolBarControl.AppearanceMode.Image, ToolBarControl.TextPosition.Bottom);
            items[1].Disabled = true;
            items[1].ID ="noButton";
            items[2] = CreateToolBarItem("Sign in", "Sign in", "lookcommon", "",
                ToolBarControl.AppearanceMode.Text, ToolBarControl.TextPosition.Bottom);
        }

        for (int i = 0; i < items.Length; i++)
        {
            // Items are matched by their Text, so an item whose text is already on the toolbar is
            // not added twice. This is why the two separators have different texts. Dropping the
            // check would duplicate items whenever this method runs more than once on a control
            // that keeps its items.
            if (tbNavigation.Items.Find(items[i].Text) == null)
            {
                tbNavigation.Items.Add(items[i]);
            }
        }
    }

    /// <summary>
    /// Creates the tool bar item.
    /// </summary>
    /// <param name="text">The text.</param>
    /// <param name="toolTip">The tool tip.</param>
    /// <param name="look">The look.</param>
    /// <param name="imagePath">The image path.</param>
    /// <param name="mode">The mode.</param>
    /// <param name="position">The position.</param>
    /// <returns></returns>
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
        // TextPosition is applied only to TextImage items, so the position passed for Text or
        // Image items has no effect.
        if (mode == ToolBarControl.AppearanceMode.TextImage)
        {
            item.TextPosition = position;
        }
        return item;
    }

    /// <summary>
    /// Builds the client script.
    /// </summary>
    /// <returns></returns>
    private string BuildClientScript()
    {
        StringBuilder sb = new StringBuilder();

        // register Javascript for navigation toolbar by item text

        sb.Append("function NavigationToolBarItemSelect(oitem) {\n\r");
        sb.Append("if (oitem.Text != '') {\n\r");
        // The switch compares the item Text exactly and case-sensitively against "Sign in" and
        // "Sign Out". Renaming either item in AddToolBarItemsAccordingToLoginStatus without
        // changing this script stops its navigation. Any other text, such as Who Is On Duty or
        // Edit Profile, falls to default and is left to the server Click.
        sb.Append("switch (oitem.Text) {\n\r");
        sb.Append("case \"Sign in\":\n\r");
        // The URL is resolved on the server and written into the script as a literal, so the
        // client never builds paths itself.
        sb.AppendFormat("window.location = '{0}';\n\r", NavigationHelper.GetAbsoluteUrl("/Pages/Login.aspx"));
        sb.Append("return false; \n\r ");
        sb.Append("break;\n\r");
        sb.Append("case \"Sign Out\":\n\r");
        // ReallyLeaveDialog is not defined here, so the hosting page must supply it. If the user
        // declines, the case breaks without returning false and no navigation to the logout page
        // happens.
        sb.Append("var result = ReallyLeaveDialog();\n\r");
        sb.Append("if (result == true) {\n\r");
        sb.AppendFormat("window.location = '{0}';\n\r", NavigationHelper.GetAbsoluteUrl("/Pages/Logout.aspx"));
        sb.Append("return false; \n\r ");
        sb.Append("}\n\r break;\n\r");
        sb.Append("default:\n\r  break;\n\r } \n\r } \n\r } \n\r");

        return sb.ToString();
    }

    /// <summary>
    /// Gets the account data set.
    /// </summary>
    /// <returns></returns>
    private eyeShareService.DataEntities.dsAccount GetAccountDataSet()
    {
        eyeShareService.DataEntities.dsAccount accountDataset = null;
        // Returns null when the session holds no "AccountDataSet".
        if (!SessionHelper.IsSessionValueNull("AccountDataSet"))
        {
            accountDataset = SessionHelper.GetValueFromSession<eyeShareService.DataEntities.dsAccount>("AccountDataSet");
        }
        return accountDataset;
    }

    /// <summary>
    /// Gets the full name.
    /// </summary>
    /// <returns></returns>
    private string GetFullName()
    {
        BasePage basePage = Page as BasePage;

        string fullname = string.Empty;

        if (basePage.IsUserLoggedIn())
        {
            var UserAccountRow = basePage.loggedInUserState.UserAccountRow;
            if (UserAccountRow != null)
            {
                fullname = string.Format("{0} {1}", UserAccountRow.FName, UserAccountRow.LName);
            }
            else
            {
                // The user is signed in but no account row is held, so a placeholder name is shown
                // rather than failing.
                fullname = "Unknown";
            }
        }
        else
        {
            fullname = "Anonymous";
        }        

        return fullname;
    }

    /// <summary>
    /// Initializes the controls.
    /// </summary>
    private void InitControls()
    {
        // BuildClientScript runs before the items are added. Both happen on every load, including
        // postbacks.
        ClientScriptHelper.RegisterStartupScript(this.Page, GetType(), "NavigationScript",
            BuildClientScript(), true);
        AddToolBarItemsAccordingToLoginStatus();
    }

    protected void tbNavigation_Click(object sender, ToolBarControl.ToolBarCommandEventArgs e)
    {
        OnToolBarItemClicked(e);
    }

    protected void OnToolBarItemClicked(ToolBarControl.ToolBarCommandEventArgs args)
    {
        // Raising the event is skipped when the hosting page has not subscribed.
        if (ToolbarItemClick != null)
        {
            ToolbarItemClick(this, args);
        }
    }
}    
