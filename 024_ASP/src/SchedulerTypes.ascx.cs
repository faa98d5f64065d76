/*
 * User control that forwards its toolbar's command clicks to subscribers of its ToolbarItemClick
 * event. The toolbar click handler passes the command arguments to OnToolBarItemClicked, which
 * raises the event with this control as sender, so a hosting page can react without reaching into
 * the toolbar.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using Syncfusion.Web.UI.WebControls.Tools;

public partial class SchedulerTypes : System.Web.UI.UserControl
{
    #region EventHandler
    public delegate void ToolbarItemDelegate(object from, ToolBarControl.ToolBarCommandEventArgs args);
    public event ToolbarItemDelegate ToolbarItemClick;
    #endregion

    #region Page_Load DEvent Handler
    /// <summary>
    /// Function to implement Page_Load event handler
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {

    }
    #endregion

    


    protected void tbSchedulerType_Click(object sender, ToolBarControl.ToolBarCommandEventArgs e)
    {
        OnToolBarItemClicked(e);
    }

    #region Event Handlers
    /// <summary>
    /// Raises the ToolbarItemClick event for the clicked tool item
    /// </summary>
    protected void OnToolBarItemClicked(ToolBarControl.ToolBarCommandEventArgs args)
    {
        // With no subscriber the click is ignored; the null check avoids a NullReferenceException.
        if (ToolbarItemClick != null)
        {
            this.ToolbarItemClick(this, args);
        }

       
    }
    #endregion


}
