using System;
using System.Data;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Drawing;
using Telerik.Web.UI;
using ServicesGateway;
using eyeShareService.DataEntities;
using CommonUiInfrastructure.Helpers;
using CommonInfrastructure.Utilities;

public partial class UserDetails : System.Web.UI.UserControl
{
    #region UserControl Properties

    public delegate void ButtonEventDelegate(object from, UserControlEventArgs args);
    public event ButtonEventDelegate ButtonClickEvent;

    private int userNumber;

    /// <summary>
    /// Title to be set according to application usage
    /// </summary>
    private string title;
    public String Title
    {
        get { return title; }
        set { title = value; }
    }

    /// <summary>
    /// Default constructor
    /// </summary>
    public UserDetails()
    {
        // -1 means no user number has been assigned.
        userNumber = -1;
    }

    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="userId">the user id</param>
    public UserDetails(int userId)
    {
        userNumber = userId;
    }

    /// <summary>
    /// Holds the user id
    /// </summary>
    public int UserNumber
    {
        get { return userNumber; }
        set { userNumber = value; }
    }

    #endregion

    #region Page Events
    protected void Page_Load(object sender, EventArgs e)
    {
    }

    protected void Page_PreRender(object sender, EventArgs e)
    {
        // Controls are filled at PreRender, after the postback events, and only when the panel is
        // shown.
        if (this.Visible)
        {
            InitControls();
        }
    }
    #endregion

    /// <summary>
    /// The function "fills" the controls with the user data of an "account datarow"
    /// </summary>
    /// <param name="row">AccountsRow</param>
    /// <returns>void </returns>
    private void fillUserDetails(dsAccount.AccountsRow row)
    {
        txtUserName.Text = row.Uname;
        txtFirstName.Text = row.FName;
        txtLastName.Text = row.LName;
        txtEmployeeNumber.Text = row.EmployeeNumber;
        txtSite.Text = row.SiteName;
        txtDescription.Text = row.Descp;
        txtEmail.Text = row.Email;
        txtPhoneNumber.Text = row.Pnumber1;
        txtMobileNumber.Text = row.Pnumber2;
        txtHomePhoneNumber.Text = row.HomePhoneNumber;
        txtWorkPhoneNumber.Text = row.WorkPhoneNumber;
        txtMobileNumber2.Text = row.MobilePhoneNumber;
        txtsmsLength.Text = (row.SMSLength).ToString();
        txtSkypeName.Text = row.Skypeuser;
        txtOfficeLocation.Text = row.Office;
        ddlRole.SelectedValue = (row.Role).ToString();
        Color clr = GetUserColor(row.UserColor);
        // ToArgb packs alpha into the top byte, so "X8" gives AARRGGBB; characters 2..7 are
        // RRGGBB. Example: 255,128,0 gives "FFFF8000", which becomes "FF8000".
        string hexColor = clr.ToArgb().ToString("X8").Substring(2, 6);
        spanUserColor.Style.Add(HtmlTextWriterStyle.BackgroundColor, string.Format("#{0}", hexColor));

    }

    /// <summary>
    /// The function parses a "r,g,b" string into a color
    /// </summary>
    /// <param name="userColor">userColor</param>
    /// <returns>Color</returns>
    private Color GetUserColor(string userColor)
    {
        int redValue = 0;
        int greenValue = 0;
        int blueValue = 0;

        // A null or empty value keeps all three channels at 0, giving black.
        if (!String.IsNullOrEmpty(userColor))
        {
            string[] colorValues = userColor.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
            // Any other number of parts, for example "10,20" or "1,2,3,4", leaves the colour
            // black. Empty parts are dropped first, so "10,,20,30" still counts as three.
            if (colorValues.Length == 3)
            {
                redValue = CommonUtilities.ParseInt32(colorValues[0], 0);
                greenValue = CommonUtilities.ParseInt32(colorValues[1], 0);
                blueValue = CommonUtilities.ParseInt32(colorValues[2], 0);
            }
        }
        // FromArgb throws if a part parses outside 0..255.
        Color clr = Color.FromArgb(redValue, greenValue, blueValue);
        return clr;
    }
       
    /// <summary>
    /// Gets the supervisor users of the user and keeps them in the session
    /// </summary>
    /// <returns>the supervisor users account data set</returns>
    private dsAccount GetSupervisorUsersAccountDataSet()
    {
        dsAccount dsSupervisorUsers = eyeShareServiceGateway.GetSupervisorUsers(userNumber);
        if (dsSupervisorUsers != null && dsSupervisorUsers.Accounts.Count > 0)
        {
            SessionHelper.SetValueToSession("SupervisorUsersAccountDataSet", dsSupervisorUsers);
        }
        // The value is always read back from the session, so an empty or null service result falls
        // back to the last non-empty list stored earlier in the session.
        dsSupervisorUsers = SessionHelper.GetValueFromSession<dsAccount>("SupervisorUsersAccountDataSet");
        return dsSupervisorUsers;
    }

    /// <summary>
    /// Initializes the control
    /// </summary>
    private void InitControls()
    {
        BasePage basePage = this.Page as BasePage;
        // Every field is disabled first, so the panel stays read-only.
        SetControlsMode(false);
        // User detail
        dsAccount.AccountsRow currUser = basePage.loggedInUserState.UserAccountRow;
        // The result is null when the session holds no stored list, so it is checked below.
        dsAccount dsAccount = GetSupervisorUsersAccountDataSet();
        if (currUser != null && dsAccount != null)
        {
            // With one account there is no one else to choose, so the selector row is hidden.
            if (dsAccount.Accounts.Count == 1)
            {
                SelectUserRow.Visible = false;
            }
            else
            {
                // Deleted accounts are left out of the list, but the Count checks above still
                // include them.
                this.ddlUsers.DataSource = dsAccount.Accounts.Where(x => x.Deleted != 1);
                ddlUsers.DataTextField = dsAccount.Accounts.FullNameColumn.ColumnName;
                ddlUsers.DataValueField = dsAccount.Accounts.UnumberColumn.ColumnName;
                ddlUsers.DataBind();
                // The signed-in user's entry is moved to the top and preselected; if it was
                // filtered out as deleted, the bound order and default selection stay.
                ListItem firstItem = ddlUsers.Items.FindByValue(currUser.Unumber.ToString());
                if (firstItem != null)
                {
                    ddlUsers.Items.Remove(firstItem);
                    ddlUsers.Items.Insert(0, firstItem);
                    ddlUsers.SelectedIndex = 0;
                }
            }

            // Single throws unless exactly one supervised account has the signed-in user's number,
            // so the signed-in user must be part of the returned set.
            fillUserDetails(dsAccount.Accounts.Single(a => a.Unumber == currUser.Unumber));
        }

    }

    /// <summary>
    /// Sets the control mode according to user's permissions
    /// </summary>
    private void SetControlModeByPermissions()
    {
    }

    /// <summary>
    /// Sets mode for all editable controls(textboxes, dropdowns etc.)
    /// </summary>
    /// <param name="isEnabled">true if controls are to be enabled or false if not</param>
    private void SetControlsMode(bool isEnabled)
    {
        ddlRole.Enabled = isEnabled;
        //User details
        txtDescription.Enabled = isEnabled;
        txtEmail.Enabled = isEnabled;
        txtEmployeeNumber.Enabled = isEnabled;
        txtFirstName.Enabled = isEnabled;
        txtLastName.Enabled = isEnabled;
        txtMobileNumber2.Enabled = isEnabled;
        txtSite.Enabled = isEnabled;
        txtSkypeName.Enabled = isEnabled;
        txtsmsLength.Enabled = isEnabled;
        txtUserName.Enabled = isEnabled;
        txtWorkPhoneNumber.Enabled = isEnabled;
        txtOfficeLocation.Enabled = isEnabled;

    }

    #region Event Handlers
    /// <summary>
    /// Delegates the click to the parent control
    /// </summary>
    /// <param name="args">the event arguments</param>
    protected void OnUserControlButtonClicked(UserControlEventArgs args)
    {
        // With no subscriber attached, the click is ignored.
        if (ButtonClickEvent != null)
        {
            ButtonClickEvent(this, args);
        }
    }

    protected void btnOk_Click(object sender, EventArgs e)
    {
        // The button's ID tells the host page which button was clicked.
        UserControlEventArgs args = new UserControlEventArgs(btnOk.ID, null);
        OnUserControlButtonClicked(args);
    }

    protected void btnCancel_Click(object sender, EventArgs e)
    {
        UserControlEventArgs args = new UserControlEventArgs(btnCancel.ID, null);
        OnUserControlButtonClicked(args);
    }
    #endregion

}
