/*
 * Wraps the toolbar tbActions and forwards its clicks as this control's own ToolbarItemClick
 * event. On each PreRender it builds a hidden "Back" item and adds it only if the toolbar has no
 * item with that text. Clicks go from tbActions_Click through OnToolBarItemClicked to the handlers
 * stored in cs.
 */
using System;

public partial class Actions : System.Web.UI.UserControl
{
    #region Properties
    /// <summary>
    /// The cast throws InvalidCastException if the current profile is not a DefaultProfile.
    /// </summary>
    protected System.Web.Profile.DefaultProfile Profile
    {
        get { return (System.Web.Profile.DefaultProfile)Context.Profile; }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)Context.ApplicationInstance; }
    }
    #endregion
    #region Event Defination
    public delegate void ToolbarItemDelegate(object from, Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarCommandEventArgs args);
    /// <summary>
    /// Holds all combined subscribers, and is null while there are none.
    /// </summary>
    private ToolbarItemDelegate cs;
    public event ToolbarItemDelegate ToolbarItemClick
    {
        add
        {
            // Add and remove both lock this instance, so a concurrent Combine and Remove cannot
            // lose a handler.
            lock (this)
            {
                cs = (ToolbarItemDelegate)Delegate.Combine(cs, value);
            }
        }
        remove
        {
            lock (this)
            {
                cs = (ToolbarItemDelegate)Delegate.Remove(cs, value);
            }
        }
    }

    #endregion

    #region Page Event Handlers
    protected void Page_Load(Object sender, EventArgs e) { }
    /// <summary>
    /// Runs on every request, so the item is rebuilt each time and the Find check below stops it
    /// being added twice.
    /// </summary>
    protected void Page_PreRender(Object sender, EventArgs e) { InitControl(); }

    protected void tbActions_Click(object sender, Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarCommandEventArgs e)
    {
        OnToolBarItemClicked(e);
    }
    #endregion

    #region Methods

    private void AddToolBarItemsAccordingToLoginStatus()
    {
        Syncfusion.Web.UI.WebControls.Tools.ToolBarItem myTBar = CreateToolBarItem("Back", "Back",
            "lookcommon", "~/Images/ToolBar/Images/LF.gif",
            Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.AppearanceMode.ImageAndText,
            Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.TextPosition.Left);
        // The item is added to the toolbar but is not shown.
        myTBar.Visible = false;
            
        
        // Matches by text only, so any existing item titled "Back" blocks the add.
        if (tbActions.Items.Find(myTBar.Text) == null)
        {
            tbActions.Items.Add(myTBar);
        }
        
    }

    private Syncfusion.Web.UI.WebControls.Tools.ToolBarItem CreateToolBarItem(string text, string toolTip,
        string look, string imagePath, Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.AppearanceMode mode,
        Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.TextPosition position)
    {
        Syncfusion.Web.UI.WebControls.Tools.ToolBarItem newItem = new Syncfusion.Web.UI.WebControls.Tools.ToolBarItem();

        newItem.AppearanceMode = mode;
        newItem.ImagePath = imagePath;
        newItem.Look = look;
        newItem.Text = text;
        newItem.TextWrap = false;
        newItem.ToolTip = toolTip;
        // In any other mode the position argument is ignored.
        if (mode == Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.AppearanceMode.ImageAndText)
        {
            newItem.TextPosition = position;
        }
        
        return newItem;
    }


    private void InitControl()
    {
        AddToolBarItemsAccordingToLoginStatus();
    }


    protected void OnToolBarItemClicked(Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarCommandEventArgs args)
    {
        // With no subscribers cs is null, and invoking it would throw. Handlers get this control
        // as sender, not the toolbar.
        if (cs != null)
            cs(this, args);
    }
    #endregion
}
