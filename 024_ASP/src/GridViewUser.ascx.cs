/*
 * Lists account rows in a GridView and adds per-row browser behaviour. If the control was built
 * with a data source, Page_Load binds it, and binding raises RowCreated and RowDataBound for each
 * row. RowCreated writes a radio input into each data row and re-checks the one whose index came
 * back in the posted "UsersGroup" field, so the selection lives in the form post rather than in
 * view state. RowDataBound gives each data row an id, mouse-over and mouse-out script calls, and a
 * role-based icon. TemplateClass places a single given control into a template container.
 */
using System;
using System.Data;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

/// <summary>
/// This grid user control is used for listing users.
/// </summary>
public partial class GridViewUser : System.Web.UI.UserControl
{
    public GridViewUser()
    { 
    }

    //Constructor that assigns the users to be shown in the grid when initialized
    public GridViewUser(object GridDataSource)
    {
        // The grid is bound on load, once its child controls exist.
        m_GridDataSource = GridDataSource;
    }

    /// <summary>
    /// Null when the parameterless constructor is used, in which case Page_Load does no binding.
    /// </summary>
    private object m_GridDataSource;

    protected void Page_Load(object sender, EventArgs e)
    {
        if (m_GridDataSource != null)
        {
            // Picks the table named "Accounts" when the source holds several, as a DataSet does.
            gvUser.DataMember = "Accounts";
            gvUser.DataSource = m_GridDataSource;
            gvUser.DataBind();
        }

        SetUserGridAttributes();

        int OldSelectedIndex = UserSelectedIndex;
    }

    private void SetUserGridAttributes()
    {
    }

    #region Properties

    public int Width
    {
        set { }
        get { return 0; }
    }

    public object DataSource
    {
        set { }
        get {
            return gvUser.DataSource;
        }
    }

    #endregion

    #region *** Code used to keek radio button selection persisted during postback ***

    private int UserSelectedIndex
    {
        get
        {
            // A missing or empty field gives -1, which matches no row index, so no radio is
            // checked; a posted "3" checks the row with index 3, and a non-numeric value makes
            // Convert.ToInt32 throw.
            return Request.Form["UsersGroup"] == null || Request.Form["UsersGroup"] == string.Empty ? -1 : Convert.ToInt32(Request.Form["UsersGroup"]);
        }
    }

    protected void gvUser_RowCreated(object sender, GridViewRowEventArgs e)
    {
        System.Text.StringBuilder radioBtnHTML = new System.Text.StringBuilder();

        if (e.Row.RowType == DataControlRowType.DataRow)
        {
            Literal literalRadioBtnHTML = (Literal)e.Row.FindControl("RadioButtonMarkup");
            // The input is written as raw markup so every row shares the one name "UsersGroup" and
            // the browser treats all rows as a single radio group. The value is the row index, so
            // row 2 gets id RowSelector2 and value 2, and the tag is left open so checked can be
            // appended.
            radioBtnHTML.AppendFormat("<input type=\"radio\" AutoPostBack=\"true\" name=\"UsersGroup\" id=\"RowSelector{0}\" value=\"{0}\"", e.Row.RowIndex);

            if (UserSelectedIndex == e.Row.RowIndex)
            {
                radioBtnHTML.AppendFormat(" checked=\"checked\"");
            }

            radioBtnHTML.Append(" />");
            literalRadioBtnHTML.Text = radioBtnHTML.ToString();
        }
    }

    #endregion

    /// <summary>
    /// Only data rows get client behaviour; every other row type is left as rendered.
    /// </summary>
    protected void gvUser_RowDataBound(object sender, GridViewRowEventArgs e)
    {
        switch (e.Row.RowType)
        {
            case DataControlRowType.Header: break;
            case DataControlRowType.Footer: break;
            case DataControlRowType.DataRow:
                SetRowBehaviour(e);
                break;
            case DataControlRowType.Separator: break;
            case DataControlRowType.Pager: break;
            case DataControlRowType.EmptyDataRow: break;
            default:
                break;
        }
    }

    private void SetRowImage(GridViewRow row)
    {
        Image imgUser = null;

        imgUser = row.FindControl("imgUser") as Image;

        if (imgUser != null)
        { 
            System.Data.DataRowView dr = row.DataItem as System.Data.DataRowView;

            // The cast gives null for any other row type, and the icon is then left unchanged.
            eyeShareService.DataEntities.dsAccount.AccountsRow accRow = dr.Row as eyeShareService.DataEntities.dsAccount.AccountsRow;

            if (accRow != null)
            {
                // Role is compared with ViewDetailsLevel values: FULL shows the admin icon, HIGH
                // the advanced icon, and MEDIUM, LOW and any other value keep the image set in
                // markup.
                switch (accRow.Role)
                { 
                    case (int)CommonInfrastructure.Enums.ViewDetailsLevel.FULL:
                        imgUser.ImageUrl = "../../Images/Users/admin.ico";
                        break;
                    case (int)CommonInfrastructure.Enums.ViewDetailsLevel.HIGH:
                        imgUser.ImageUrl = "../../Images/Users/advanced.ico";
                        break;
                    case (int)CommonInfrastructure.Enums.ViewDetailsLevel.MEDIUM:
                    case (int)CommonInfrastructure.Enums.ViewDetailsLevel.LOW:
                        break;
                    default:
                        break;
                }
            }
        }
    }

    //Sets the row select behaviour on mouse over grid row by adding client side scripts for some events    
    private void SetRowBehaviour(GridViewRowEventArgs e)
    {
        string NormalStyleName = string.Empty;
        string SelectedStyleName = "GridViewRowSelectedStyle";
        string OverStyleName = "GridViewRowOverStyle";

        // RowState is a flags value, so a combined state such as Alternate plus Selected falls to
        // default and leaves the normal style name empty.
        switch (e.Row.RowState)
        {
            case DataControlRowState.Normal:
                NormalStyleName = "GridViewRowStyle";
                break;
            case DataControlRowState.Alternate:
                NormalStyleName = "GridViewAlternatingRowStyle";
                break;
            default: break;
        }

        // The script calls below find the row by this id, e.g. "row_5" for row 5.
        e.Row.Attributes["id"] = string.Format("row_{0}", e.Row.RowIndex);
        // For row 5 this renders SetRowHighlightInGridView (
        // 'row_5','GridViewRowOverStyle','GridViewRowSelectedStyle' );.
        e.Row.Attributes["onmouseover"] = string.Format("SetRowHighlightInGridView ( 'row_{0}','{1}','{2}' );", e.Row.RowIndex, OverStyleName, SelectedStyleName);
        e.Row.Attributes["onmouseout"] = string.Format("DisableRowHighlightInGrisView ( 'row_{0}','{1}','{2}' );", e.Row.RowIndex, NormalStyleName, SelectedStyleName);

        // Called from RowDataBound because the row's DataItem is only set during data binding.
        SetRowImage(e.Row);
    }

    //Used to set labels and textboxes into grid cell
    public class TemplateClass : ITemplate
    {
        // A template class with constructor that allows us to add Textbox , labels etc in grid cell 
        private Control
            m_ctrlChildControl;

        public TemplateClass(Control ctrlChildControl)
        {
            m_ctrlChildControl = ctrlChildControl;
        }

        public void InstantiateIn(Control container)
        {
            // Instaniate grid cell control.
            if (m_ctrlChildControl != null)
            {
                container.Controls.Add(m_ctrlChildControl);
            }
            // Clearing the reference means a second InstantiateIn adds nothing, since one control
            // instance can only be placed in one container.
            m_ctrlChildControl = null;
        }
    }
}
