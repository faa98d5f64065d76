/*
 * Script-callable web methods that read and edit rows of an account data set cached in session
 * under "SupervisorUsersAccountDataSet". UpdateUserAccount finds the user number, changes three
 * phone fields on the matching row, and validates the row through the service gateway. On success
 * it saves the whole set and puts it back in session. GetSelectedUserProfile copies a row into a
 * UserProfile and turns the stored comma-separated color into a "#RRGGBB" string through
 * GetUserColor.
 */
using System;

using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.Services;
using System.ComponentModel;
using System.Web.Script.Services;

using CommonUiInfrastructure.Helpers;
using eyeShareService.DataEntities;
using eyeShareUiInfrastructure.State;
using eyeShareUiInfrastructure.Structs.FunctionParameters;
using CommonInfrastructure.Utilities;
using ServicesGateway;
using System.Drawing;

/// <summary>
/// Web service for reading and updating user account details
/// </summary>
[WebService(Namespace = "http://tempuri.org/")]
[WebServiceBinding(ConformsTo = WsiProfiles.BasicProfile1_1)]
[ScriptService]
// No GenerateScriptType for the profile struct: Mono refuses it for a value type (see DutyManagementWebService).
public class UserWebService : System.Web.Services.WebService {

    public UserWebService () {
    }

    [System.Web.Services.WebMethod(EnableSession = true)]
    public Item UpdateUserAccount(string sUserNumber, string phoneNumber, string mobileNumber, string homeNumber)
    {

        // Stays -1 when no number is passed and no logged-in state is in session. It is then
        // looked up like any other number.
        int userNumber = -1;
        if (string.IsNullOrEmpty(sUserNumber))
        {
            LoggedInUserState loggedInUserStateObject = SessionHelper.GetValueFromSession<LoggedInUserState>(
                "LoggedInUserState", null);
            if (loggedInUserStateObject != null)
            {
                userNumber = loggedInUserStateObject.UserId;
            }

        }
        else
        {
            userNumber = sUserNumber.ConvertToTemplate<int>();
        }
        // Without the cached data set there is nothing to edit, and the method falls through to
        // the final return null.
        dsAccount dsLoggedInUser = SessionHelper.GetValueFromSession<dsAccount>("SupervisorUsersAccountDataSet");
        if (dsLoggedInUser != null)
        {
            dsAccount.AccountsRow accountRowData = dsLoggedInUser.Accounts.FindByUnumber(userNumber);
            // An unknown user number returns null rather than an error Item, so callers must
            // handle null as well as "ok" and "err".
            if (accountRowData == null)
            {
                return null;
            }
            accountRowData.Pnumber1 = phoneNumber;
            accountRowData.Pnumber2 = mobileNumber;
            accountRowData.HomePhoneNumber = homeNumber;
            string errorMessage = String.Empty;
            // On failure, the gateway fills errorMessage through the ref parameter, and that text
            // is returned to the client in the "err" Item.
            bool userValid = eyeShareServiceGateway.AccountUpdateValidate(accountRowData, ref errorMessage);

            if (userValid)
            {
                // The whole data set is passed, not only the edited row.
                eyeShareServiceGateway.AccountUpdate(dsLoggedInUser);

                SessionHelper.SetValueToSession("SupervisorUsersAccountDataSet", dsLoggedInUser);
                return new Item("ok", "");
            }
            else
            {
                return new Item("err", errorMessage);
            }
        } return null;
    }

    [WebMethod(EnableSession=true)]
    public UserProfile GetSelectedUserProfile(string userId)
    
    {
        // A new empty profile is returned, never null, when the id matches no row or no data set
        // is cached.
        UserProfile userProfile = new UserProfile();
        int userIdInt = userId.ConvertToTemplate<int>();
        dsAccount accountData = SessionHelper.GetValueFromSession<dsAccount>("SupervisorUsersAccountDataSet");       
        dsAccount.AccountsRow accountRow = accountData == null ? null : accountData.Accounts.FindByUnumber(userIdInt);
        if (accountRow != null)
        {
            SetUserProfile(ref userProfile, accountRow);
        }
        return userProfile;
    }

    private void SetUserProfile(ref UserProfile userProfileData, dsAccount.AccountsRow row)
    {
        userProfileData.Description = row.Descp;
        userProfileData.Email = row.Email;
        userProfileData.EmployeeNumber = row.EmployeeNumber;
        userProfileData.FirstName = row.FName;
        userProfileData.HomePhoneNumber = row.HomePhoneNumber;
        userProfileData.LastName = row.LName;
      
        // MobileNumber reads Pnumber2, the same column UpdateUserAccount writes from mobileNumber.
        // MobileNumber2 comes from a separate column.
        userProfileData.MobileNumber = row.Pnumber2; 
        userProfileData.MobileNumber2 = row.MobilePhoneNumber;
        userProfileData.Office = row.Office;
        userProfileData.PhoneNumber = row.Pnumber1;
        userProfileData.Role = row.Role;
        userProfileData.Site = row.SiteName;
        userProfileData.SkypeName = row.Skypeuser;
        userProfileData.SMSLength = row.SMSLength;
        userProfileData.UserName = row.Uname;
        userProfileData.WorkPhoneNumber = row.WorkPhoneNumber;
        Color c = GetUserColor(row.UserColor);
        
        int colorInt = c.ToArgb();
        // ToArgb puts alpha in the top byte, so the first two hex digits are dropped. For example,
        // red 255, green 128, blue 0 gives FFFF8000, then "FF8000", then "#FF8000".
        string colorHex = colorInt.ToString("X8").Substring(2, 6);
        userProfileData.UserColor = string.Format("#{0}", colorHex);
    }

    /// <summary>
    /// Returns black (0,0,0) when the string is empty or does not split into exactly three parts.
    /// The parts become red, green and blue in that order, because FromArgb takes them as red,
    /// green, blue.
    /// </summary>
    private Color GetUserColor(string userColor)
    {
        int r = 0;
        int b = 0;
        int g = 0;
        if (!string.IsNullOrEmpty(userColor))
        {
            string[] sArr = userColor.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
            if (sArr.Length == 3)
            {
                r = sArr[0].ParseInt32(0);
                b = sArr[1].ParseInt32(0);
                g = sArr[2].ParseInt32(0);
            }
        }

        return Color.FromArgb(r, b, g);
    }
}
