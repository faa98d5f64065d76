using System;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Security.Cryptography;
using eyeShareService.DataEntities;
using eyeShareUiInfrastructure.State;
using eyeShareActiveDirectory;
using eyeShare_Encr;
using ServicesGateway;
using System.Collections.Specialized;
using CommonUiInfrastructure.Helpers;
using CommonInfrastructure.Enums;

public partial class Login : System.Web.UI.Page
{
    /// <summary>
    /// Runs on every request, including postbacks, so configuration and the licence are checked
    /// before any login attempt is handled.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        ConfigModule configModule = new ConfigModule();
        configModule.DoInit();
        configModule.CheckLicense();

        // The session is cleared only on the first GET. Clearing it on the login postback would
        // discard state that btnLogin_Click goes on to write.
        if (!Page.IsPostBack)
        {
            SessionHelper.RemoveAllValuesFromSession();
        }

        // An empty username box gets the focus first. Once a name is filled in, the cursor moves
        // to the password box.
        if (string.IsNullOrEmpty(txtUsername.Text))
        {
            txtUsername.Focus();
        }
        else
        {
            txtPassword.Focus();
        }

        // The timeout notice is shown only when the query string carries sessionover=1. Any other
        // value, or none, hides it.
        string sessionEnd = Request.QueryString["sessionover"];
        if (sessionEnd != null && sessionEnd.Equals("1"))
        {
            pnlSessionTimeout.Visible = true;
        }
        else
        {
            pnlSessionTimeout.Visible = false;
        }

        // This is applied on every load, so the login form is never served from a browser or
        // server cache.
        DisablePageCaching(this.Page);
    }

    protected void Page_PreRender(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// The user's admin flag is checked before the configured method. Admin accounts always use the
    /// stored hash, so they can still sign in if the directory service is unavailable or
    /// misconfigured.
    /// </summary>
    private bool AuthenticateUser(string userName, string enteredPassword, string savedPassword, bool isAdmin, string adId)
    { 
        bool authenticated = false;
        string errMsg = string.Empty;
         
        if (isAdmin)
        {
            // Admin users will be authenticated using EyeShare bypassing ADS.
            authenticated = AuthenticateToEyeShare(userName, enteredPassword, savedPassword, ref errMsg);
            return authenticated;
        }

        // ActiveDirectoryAuthentication is compared after lower-casing, so the setting is
        // case-insensitive.
        NameValueCollection APPSettings = Application.Get("ApplicationSettings") as NameValueCollection;
        string authMethod = APPSettings.Get("ActiveDirectoryAuthentication").ToLower();

        switch (authMethod)
        {
            case "eyeshare":
                authenticated = AuthenticateToEyeShare(userName, enteredPassword, savedPassword, ref errMsg);
                break;
            case "active directory":
                authenticated = AuthenticateToAD(userName, enteredPassword, ref errMsg);
                break;
            // In mixed mode the choice is made per user. An empty ActiveDirectoryID means the
            // stored hash is used; any other value means the directory service is used.
            case "mixed mode":
                if (adId.Equals(string.Empty))
                {
                  authenticated = AuthenticateToEyeShare(userName, enteredPassword, savedPassword, ref errMsg);
                }
                else
                {
                    authenticated = AuthenticateToAD(userName, enteredPassword, ref errMsg);
                }
                break;
            // An unrecognised method leaves authenticated false, so every non-admin login fails.
            default:
                errMsg = "Unknown Authentication method, unable to authenticate";
                break;
        }
        return authenticated;
    }

    /// <summary>
    /// The directory call returns a string rather than a bool. Only "true", in any case, counts as
    /// success, and any other text is passed back as the error message.
    /// </summary>
    private bool AuthenticateToAD(string userName, string enteredPassword, ref string errMsg)
    {
        NameValueCollection APPSettings = Application.Get("ApplicationSettings") as NameValueCollection;
        ActiveDirectory ads = new ActiveDirectory();
        string result = ads.IsUserAuthenticated(APPSettings.Get("ActiveDirectoryDomain"),
            userName, enteredPassword, APPSettings.Get("ActiveDirectoryServerIP"));
        if (result.ToLower().Equals("true"))
        {
            return true;
        }
        else
        {
            errMsg = result;
            return false;
        }
    }

    /// <summary>
    /// The stored value is verified as SHA512, so Password1 must have been produced with that
    /// algorithm.
    /// </summary>
    private bool AuthenticateToEyeShare(string userName, string enteredPassword, string savedPassword, ref string errMsg)
    {
        eyeShare_Encr.eyeShare_Encr encr = new eyeShare_Encr.eyeShare_Encr();
        bool result = encr.VerifyHash(enteredPassword, "SHA512", savedPassword);
        if (!result)
        {
            errMsg = "EyeShare authentication failed for user " + userName;
        }
        return result;        
    }

    /// <summary>
    /// The output is base64 of the hash bytes followed by the salt bytes. VerifyHash relies on this
    /// layout to recover the salt.
    /// </summary>
    private string ComputeHash(string plainText, string hashAlgorithm, byte[] saltBytes)
    {
        // If salt is not specified, generate it on the fly.
        if (saltBytes == null)
        {
            // Define min and max salt sizes.
            int minSaltSize = 4;
            int maxSaltSize = 8;

            // Generate a random number for the size of the salt.
            Random random = new Random();
            // Random.Next's upper bound is exclusive, so saltSize is 4 to 7.
            int saltSize = random.Next(minSaltSize, maxSaltSize);

            // Allocate a byte array, which will hold the salt.
            saltBytes = new byte[saltSize - 1];

            // Initialize a random number generator.
            RNGCryptoServiceProvider rng = new RNGCryptoServiceProvider();

            // Fill the salt with cryptographically strong byte values.
            rng.GetNonZeroBytes(saltBytes);
        }

        // Convert plain text into a byte array.
        byte[] plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText);

        // Allocate array, which will hold plain text and salt.
        byte[] plainTextWithSaltBytes =
                new byte[plainTextBytes.Length + saltBytes.Length];

        // Copy plain text bytes into resulting array.
        int i;
        for (i = 0; i < plainTextBytes.Length; i++)
            plainTextWithSaltBytes[i] = plainTextBytes[i];

        // Append salt bytes to the resulting array.
        for (i = 0; i < saltBytes.Length; i++)
            plainTextWithSaltBytes[plainTextBytes.Length + i] = saltBytes[i];

        // A null algorithm name becomes empty so that ToUpper below cannot throw. It then falls
        // through to MD5.
        if (string.IsNullOrEmpty(hashAlgorithm))
        {
            hashAlgorithm = string.Empty;
        }

        HashAlgorithm hash;

        // Make sure hashing algorithm name is specified.
        switch (hashAlgorithm.ToUpper())
        {
            case "SHA1":
                hash = new SHA1Managed();
                break;

            case "SHA256":
                hash = new SHA256Managed();
                break;

            case "SHA384":
                hash = new SHA384Managed();
                break;

            case "SHA512":
                hash = new SHA512Managed();
                break;

            default:
                hash = new MD5CryptoServiceProvider();
                break;
        }

        // Compute hash value of our plain text with appended salt.
        byte[] hashBytes = hash.ComputeHash(plainTextWithSaltBytes);

        // Create array which will hold hash and original salt bytes.
        byte[] hashWithSaltBytes = new byte[hashBytes.Length + saltBytes.Length];

        // Copy hash bytes into resulting array.
        for (i = 0; i < hashBytes.Length; i++)
            hashWithSaltBytes[i] = hashBytes[i];

        // Append salt bytes to the result.
        for (i = 0; i < saltBytes.Length; i++)
            hashWithSaltBytes[hashBytes.Length + i] = saltBytes[i];

        // Convert result into a base64-encoded string.
        string hashValue = Convert.ToBase64String(hashWithSaltBytes);

        // Return the result.
        return hashValue;
    }

    /// <summary>
    /// The leading hashSizeInBits/8 bytes are the hash, and the remainder holds the salt. For
    /// example, SHA512 gives 64 hash bytes.
    /// </summary>
    private bool VerifyHash(string plainText, string hashAlgorithm, string hashValue)
    {
        bool result = false;

        // Convert base64-encoded hash value into a byte array.
        byte[] hashWithSaltBytes = Convert.FromBase64String(hashValue);

        if (string.IsNullOrEmpty(hashAlgorithm))
        {
            hashAlgorithm = string.Empty;
        }

        // Make sure hashing algorithm name is specified.
        int hashSizeInBits;

        // These sizes must match the algorithms in ComputeHash's switch. Unknown names map to 128
        // bits, the MD5 size.
        switch (hashAlgorithm.ToUpper())
        {
            case "SHA1":
                hashSizeInBits = 160;
                break;

            case "SHA256":
                hashSizeInBits = 256;
                break;

            case "SHA384":
                hashSizeInBits = 384;
                break;

            case "SHA512":
                hashSizeInBits = 512;
                break;

            default:
                hashSizeInBits = 128;
                break;
        }

        // Convert size of hashing algorithm from bits to bytes.
        int hashSizeInBytes = hashSizeInBits / 8;

        // Make sure that the specified hash value is long enough.
        if (hashWithSaltBytes.Length < hashSizeInBytes)
            result = false;
        // Allocate array to hold original salt bytes retrieved from hash.
        byte[] saltBytes = new byte[hashWithSaltBytes.Length - hashSizeInBytes];

        // Copy salt from the end of the hash to the new array.
        int i;
        for (i = 0; i < saltBytes.Length; i++)
            saltBytes[i] = hashWithSaltBytes[hashSizeInBytes + i];

        // Compute a new hash string.
        string expectedHashString =
                    ComputeHash(plainText, hashAlgorithm, saltBytes);

        // If the computed hash matches the specified hash,
        // the plain text value must be correct.
        result = (hashValue == expectedHashString);
        return result;
    }

    private void DisablePageCaching(Page page)
    {
        // A past expiry date, together with no-cache and no-store, keeps proxies and browsers from
        // replaying the page.
        page.Response.Cache.SetExpires(DateTime.Now.AddDays(-30));
        page.Response.Cache.SetCacheability(HttpCacheability.NoCache);
        page.Response.Cache.SetNoServerCaching();
        page.Response.Cache.SetNoStore();
    }

    protected void btnLogin_Click(object sender, EventArgs e)
    {
        lblLoginError.Visible = false;

        bool authenticated = false;
        bool isAdmin = false;
        dsAccount accountData = null;

        string enteredUsername = txtUsername.Text;
        string enteredPassword = txtPassword.Text;

        if (!string.IsNullOrEmpty(enteredUsername) && !string.IsNullOrEmpty(enteredPassword))
        {
            // Check if this user exists in the Accounts table 
            accountData = eyeShareServiceGateway.GetUserForLogin(enteredUsername);
            // An unknown username simply leaves authenticated false. It gets the same message as a
            // wrong password, so the two cases look alike.
            if (accountData != null && accountData.Accounts.Count > 0)
            {
                // The account numbered 1 is treated as the admin account and always authenticates
                // against the stored hash.
                isAdmin = (accountData.Accounts[0].Unumber == 1);                 
                authenticated = AuthenticateUser(enteredUsername, enteredPassword, 
                    accountData.Accounts[0].Password1, isAdmin, accountData.Accounts[0].ActiveDirectoryID);
            }

            // Save in session and redirect to home page
            if (authenticated)
            {
                LoggedInUserState loggedInUser = new LoggedInUserState();

                //Save the user in session
                loggedInUser.UserAccountRow = accountData.Accounts[0];
                // This role check is separate from the Unumber check above. It decides only
                // whether a user may sign in without write permission on a duty.
                bool isAdministrator = (loggedInUser.UserAccountRow.Role == (byte)UserRole.Administrator ||
                                         loggedInUser.UserAccountRow.Role == (byte)UserRole.LawDude);

                dsDutyData dutyData = eyeShareServiceGateway.FillDutyDataByUserId(accountData.Accounts[0].Unumber);
                // Only duty links that are not deleted and have Write permission count.
                int dutyCount = dutyData.Duty_Users.Count(du => du.Deleted == 0 && du.PermissionId == (int)PermissionLevel.Write);
                // A non-administrator with no writable duty is refused with the same generic
                // message as a bad password.
                if (dutyCount <= 0 && !isAdministrator)
                {
                    lblLoginError.Text = "Unable to login. Error in username or password.";
                    lblLoginError.Visible = true;
                    return;
                }
                // Administrators without a writable duty still sign in, but with permission None.
                if (dutyCount > 0)
                {
                    loggedInUser.CurrPermissionOnDuty = PermissionLevel.Write;
                }
                else
                {
                    loggedInUser.CurrPermissionOnDuty = PermissionLevel.None;
                }

                //Save the states in the session
                SessionHelper.SetValueToSession("LoggedInUserState", loggedInUser);
                // The state is saved to the session before redirecting, because Reports.aspx reads
                // LoggedInUserState from the session.
                NavigationHelper.RedirectToUrl(Page.Response, "Reports.aspx", true);
            }
            else
            {
                lblLoginError.Text = "Unable to login. Error in username or password.";
                lblLoginError.Visible = true;
            }
        }
    }
}
