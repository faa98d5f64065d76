using System;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

using Syncfusion.Web.UI.WebControls.Tools;

/// <summary>
/// This user control implements scheduler tool bar for both playlist and item.
/// It defines delegates so that on click for any tool bar the page can know which toolbar clicked.
/// A normal delegate has been defined so that it can be invoked from scheduler toolbar user control on toolbaritem click.
/// Please not that this will invoke the delegate assigned any method in the page where this control is added.
/// </summary>
public partial class SchedulerActions : System.Web.UI.UserControl
{
    public delegate void ToolbarItemDelegate(object from, ToolBarControl.ToolBarCommandEventArgs args);
    public event ToolbarItemDelegate ToolbarItemClick;

    #region Page Events

    protected void Page_Load(object sender, EventArgs e)
    {
    }

    protected void tbSchedulerAction_Click(object sender, ToolBarControl.ToolBarCommandEventArgs e)
    {
        BasePage currPage = this.Page as BasePage;
        // currPage comes from an "as" cast, so this control expects to be hosted on a BasePage.
        // Clicks are passed on only when a user is logged in and holds EDIT permission. In every
        // other case they are ignored without notice.
        if (currPage.IsUserLoggedIn() &&
            currPage.loggedInUserState.CurrPermissionOnDuty == CommonInfrastructure.Enums.PermissionLevel.EDIT)
        {
            //Current user have the permission. Hence the event will be raised.
            OnToolBarItemClicked(e);
        }
    }

    #endregion

    protected void OnToolBarItemClicked(ToolBarControl.ToolBarCommandEventArgs args)
    {
        //Raise Event
        if (ToolbarItemClick != null)
        {
            ToolbarItemClick(this, args);
        }
    }
}
