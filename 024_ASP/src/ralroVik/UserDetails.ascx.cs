/*
 * Creates or edits a user account through a web form and saves it through the user service. On
 * first load it fills the user drop-down from IUserService.GetAll and, depending on Mode, either
 * clears the form or loads eyeShareEnvironment.Instance.SelectedUser into it. On OK, once page
 * validation passes, the form values are copied into a user entity, the entity is persisted and
 * OnUserUpdated is raised; Cancel clears SelectedUser and raises OnUserUpdateCancelled.
 * SelectedUser is the state shared with the hosting page: Edit mode reads and modifies it, and a
 * completed save leaves it pointing at the saved entity.
 */
using System;
using System.Collections.Generic;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using eyeShareService.DataEntities;
using eyeShareService.ServiceInterface;
using LorlaNo.Gsm.Common;
using ralroVik.WebUI;
using CommonUiInfrastructure;
using System.DirectoryServices;
using eyeShareUiInfrastructure;
using ralroVik.ProxyObjects;
using System.ComponentModel;
using System.Drawing;
using CommonInfrastructure;
using eyeShareService.DataEntities.CitrixManagement;

namespace ralroVik
{
    public partial class UserDetails : BasePageUserControl
    {
        /// <summary>
        /// Raised after a validated save has been persisted, so handlers can read the saved entity
        /// from SelectedUser.
        /// </summary>
        public event EventHandler OnUserUpdated;
        /// <summary>
        /// Raised after SelectedUser has been cleared, so handlers see no selection.
        /// </summary>
        public event EventHandler OnUserUpdateCancelled;

        #region Methods

        #region Control events

        protected void Page_Load(object sender, EventArgs e)
        {
            // Runs only on the first request; on postbacks the drop-down items and field values
            // come back from view state instead of being reloaded.
            if (!IsPostBack)
            {
                PopulateUsers();
                InitUserDetailsPageState();
            }
        }

        protected void btnOk_Click(object sender, EventArgs e)
        {
            // Page.IsValid reflects the control's validators, including the phone-number and
            // SMS-length checks, so UpdateUserAccount never sees input those validators reject.
            if (Page.IsValid)
            {
                UpdateUserAccount();
                if (OnUserUpdated != null)
                {
                    OnUserUpdated(sender, e);
                }
            }        
        }

        protected void btnCancel_Click(object sender, EventArgs e)
        {
            // Cleared before the event is raised so that listeners and AfterUpdate no longer see
            // the previously edited user.
            eyeShareEnvironment.Instance.SelectedUser = null;

            if (OnUserUpdateCancelled != null)
            {
                OnUserUpdateCancelled(sender, e);
            }

            AfterUpdate();
        }

        #endregion

        #region Protected methods

        #region Protected overriden methods

        protected override IEnumerable<AccessPermissions> GetPageAccessPermissions()
        {
            // Lists four roles and leaves out Citrix, so a Citrix-only role does not get access
            // through this control.
            AccessPermissions[] permissionsArr = new AccessPermissions[4];
            permissionsArr[0] = AccessPermissions.Administrator;
            permissionsArr[1] = AccessPermissions.Operator;
            permissionsArr[2] = AccessPermissions.AdvancedUser;
            permissionsArr[3] = AccessPermissions.User;   
            return permissionsArr;
        }
        
        #endregion

        #endregion

        #region Private methods

        #region UI manipulation

        /// <summary>
        /// New shows the user selector and an empty form labelled ADD. Edit loads SelectedUser with
        /// the selector hidden. Any other mode shows an empty form and hides both Cancel and the
        /// selector.
        /// </summary>
        private void InitUserDetailsPageState()
        {
            switch (Mode)
            {
                case Mode.New:
                    btnOk.Text = eyeShareEnvironment.GetResource("ADD");
                    LoadUserEntryPage(null, true);
                    SelectUserRow.Visible = true;
                    break;
                case Mode.Edit:
                    btnOk.Text = eyeShareEnvironment.GetResource("APPLY");
                    // Edit mode needs SelectedUser to be set, because LoadUserEntryPage reads its
                    // members without a null check.
                    LoadUserEntryPage(eyeShareEnvironment.Instance.SelectedUser, false);
                    SelectUserRow.Visible = false;
                    break;

                default:
                    btnOk.Text = eyeShareEnvironment.GetResource("APPLY");
                    LoadUserEntryPage(null, true);
                    btnCancel.Visible = false;
                    SelectUserRow.Visible = false;
                    break;
            }
        }

        /// <summary>
        /// When isNew is false, user must be non-null. An empty optional field is shown as the
        /// literal text "NULL", and UpdateUserAccount turns that text back into an empty string
        /// when saving.
        /// </summary>
        private void LoadUserEntryPage(UserDataEntity user,bool isNew)
        {
            if (!isNew)
            {
                UserDetailsPage_color.Style.Add(HtmlTextWriterStyle.BackgroundColor,
                                                Color.FromArgb(user.BackgroundColor).ColorToHtmlHex());

                // Accounts with UserTypeID 4 keep their user name read-only.
                if (user.UserTypeID == 4)
                {
                    txtUserName.Enabled = false;
                }

                UserDetailsPage_color.Style.Add(HtmlTextWriterStyle.BackgroundColor,
                                                Color.FromArgb(user.BackgroundColor).ColorToHtmlHex());
                spanUserColor.Style.Add(HtmlTextWriterStyle.BackgroundColor,
                                                Color.FromArgb(user.BackgroundColor).ColorToHtmlHex());

                txtUserName.Text = user.UserName;
                if (user.FirstName == "")
                    txtFirstName.Text = "NULL";
                else
                    txtFirstName.Text = user.FirstName;

                if (user.LastName == "")
                    txtLastName.Text = "NULL";
                else
                    txtLastName.Text = user.LastName;

                if (user.EmployeeNumber == "")
                    txtEmployeeNumber.Text = "NULL";
                else
                    txtEmployeeNumber.Text = user.EmployeeNumber;

                txtSite.Text = user.Site;
                if (user.Description == "")
                    txtDescription.Text = "NULL";
                else
                    txtDescription.Text = user.Description;

                txtEmail.Text = user.Email;
                if (user.PhoneNumber == "")
                    txtPhoneNumber.Text = "NULL";
                else
                    txtPhoneNumber.Text = user.PhoneNumber;

                txtMobileNumber.Text = user.MobileNumber;
                txtsmsLength.Text = user.smsLength.ToString();
                if (user.HomePhoneNum == "")
                    txtHomePhoneNumber.Text = "NULL";
                else
                    txtHomePhoneNumber.Text = user.HomePhoneNum;
                if (user.WorkPhoneNum == "")
                    txtWorkPhoneNumber.Text = "NULL";
                else
                    txtWorkPhoneNumber.Text = user.WorkPhoneNum;
                if (user.MobileNumber2 == "")
                    txtMobileNumber2.Text = "NULL";
                else
                    txtMobileNumber2.Text = user.MobileNumber2;
                if (user.OfficeLocation == "")
                    txtOfficeLocation.Text = "NULL";
                else
                    txtOfficeLocation.Text = user.OfficeLocation;
                if (user.SkypeName == "")
                    txtSkypeName.Text = "NULL";
                else
                    txtSkypeName.Text = user.SkypeName;

                // Role IDs are 1-based and the drop-down is 0-based: for example, UserTypeID 3
                // selects index 2, and UpdateUserAccount reverses the mapping.
                ddlRole.SelectedIndex = user.UserTypeID - 1;
                txtsmsLength.Text = user.smsLength.ToString();
            }
            else
            {
                txtUserName.Enabled = true;
                UserDetailsPage_color.Style.Add(HtmlTextWriterStyle.BackgroundColor,
                                                Color.FromArgb(unchecked((int)0xffffffff)).ColorToHtmlHex());
            }
        }

        #endregion

        #region Users related methods
        
        private void PopulateUsers()
        {
            IUserService userService = ServiceFactory.GetService<IUserService>();

            IEnumerable<UserDataEntity> users = userService.GetAll();

            foreach (UserDataEntity user in users)
            {
                // When GSMType is 2, every non-Citrix user is listed. Otherwise a user is listed
                // if it is non-Citrix on a non-Citrix GSM, or if the role drop-down currently
                // shows "Administrator" on a Citrix GSM.
                if (eyeShareEnvironment.Instance.GSMType != 2)
                {
                    if ((user.UserTypeID != Convert.ToInt32(AccessPermissions.Citrix) && eyeShareEnvironment.Instance.IsCitrixGsm == false)
                        || (ddlRole.SelectedItem.Text == "Administrator" && eyeShareEnvironment.Instance.IsCitrixGsm == true))
                    {
                        // The shown text is trimmed, but the item value keeps the user name
                        // exactly as stored.
                        ddlUsers.Items.Add(new ListItem(user.UserName.Trim(), user.UserName));
                    }
                }
                else
                {
                    if (user.UserTypeID != Convert.ToInt32(AccessPermissions.Citrix))
                    {
                        ddlUsers.Items.Add(new ListItem(user.UserName.Trim(), user.UserName));
                    }
                }
            }
        }

        private void UpdateUserAccount()
        {
            btnCancel.Visible = false;

            UserDataEntity user;
            bool wasAdded;
            // New mode builds a fresh entity. Edit mode changes the shared SelectedUser object in
            // place, so its fields change even before PersistUser runs.
            if (Mode == Mode.New)
            {
                user = new UserDataEntity();
                wasAdded = true;
                btnCancel.Visible = true;
            }
            else
            {
                user = eyeShareEnvironment.Instance.SelectedUser;
                wasAdded = false;
            }

            user.UserName = txtUserName.Text;
            user.Site = txtSite.Text;
            if (txtFirstName.Text == "NULL")
                user.FirstName = "";
            else
                user.FirstName = txtFirstName.Text;
            if (txtLastName.Text == "NULL")
                user.LastName = "";
            else
                user.LastName = txtLastName.Text;
            if (txtEmployeeNumber.Text == "NULL")
                user.EmployeeNumber = "";
            else
                user.EmployeeNumber = txtEmployeeNumber.Text;
            if (txtDescription.Text == "NULL")
                user.Description = "";
            else
                user.Description = txtDescription.Text;

            user.Email = txtEmail.Text;

            if (txtPhoneNumber.Text == "NULL")
                user.PhoneNumber = "";
            else
                user.PhoneNumber = txtPhoneNumber.Text;
            user.MobileNumber = txtMobileNumber.Text;
            // Convert.ToInt32 throws on text that is not a whole number. This method is only
            // reached after Page.IsValid succeeds in btnOk_Click.
            user.smsLength = Convert.ToInt32(txtsmsLength.Text);
            if (txtHomePhoneNumber.Text == "NULL")
                user.HomePhoneNum = "";
            else
                user.HomePhoneNum = txtHomePhoneNumber.Text;
            if (txtWorkPhoneNumber.Text == "NULL")
                user.WorkPhoneNum = "";
            else
                user.WorkPhoneNum = txtWorkPhoneNumber.Text;
            if (txtMobileNumber2.Text == "NULL")
                user.MobileNumber2 = "";
            else
                user.MobileNumber2 = txtMobileNumber2.Text;
            if (txtOfficeLocation.Text == "NULL")
                user.OfficeLocation = "";
            else
                user.OfficeLocation = txtOfficeLocation.Text;
            if (txtSkypeName.Text == "NULL")
                user.SkypeName = "";
            else
                user.SkypeName = txtSkypeName.Text;

            // Only new users get the default opaque white colour; edited users keep their stored
            // colour.
            if (wasAdded)
                user.BackgroundColor = Color.FromArgb(unchecked((int)0xffffffff)).ToArgb();

            // Maps the 0-based drop-down index back to the 1-based role ID, for example index 0
            // becomes UserTypeID 1.
            user.UserTypeID = (ddlRole.SelectedIndex + 1);

            IUserService userService = ServiceFactory.GetService<IUserService>();

            userService.PersistUser(user);
            AfterUpdate();

            // Set after AfterUpdate, so in New mode AfterUpdate still sees the earlier selection,
            // and the new entity becomes the selection only afterwards.
            eyeShareEnvironment.Instance.SelectedUser = user;
        }

        private void AfterUpdate()
        {
            Type parentType = base.Parent.GetType();
            // This is an exact type match, so a class derived from UpdatePanel takes the else
            // branch. The user list is reloaded only when the parent panel lets child controls
            // trigger its updates.
            if (parentType == typeof(UpdatePanel))
            {
                UpdatePanel parentPanel = (UpdatePanel) Parent;
                if (parentPanel.ChildrenAsTriggers)
                {
                    PopulateUsers();
                    UpdateUI();
                }
                else
                {
                    UpdateUI();
                }
            }
            else
            {
                UpdateUI();
            }
        }

        #endregion

        #endregion

        #endregion
    }
}
