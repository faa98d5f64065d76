/*
 * Static pass-through layer over AccountBL for account data: each method hands its arguments to
 * the AccountBL call of the same name and returns that call's result. The private constructor
 * blocks instances, so the class is used only through its static members. AccountUpdate is the one
 * method with its own check, and it skips the business call when there is nothing to save.
 * Exceptions from AccountBL are caught and thrown again, so callers still receive them.
 */
using System;
using eyeShareService.DataEntities;
using eyeShareService.BusinessLogic;


namespace eyeShareService.Workflow
{
    public class AccountWF
    {
        #region Constructors

        // Prevents a default instance of the AccountWF class from being created.
        private AccountWF() {}

        #endregion

        #region Public Methods
        
        public static void AccountUpdate(dsAccount ds)
        {
            try
            {
                // All three tests must pass, and the && order checks ds for null before HasChanges
                // or Accounts is touched. For example, a data set with pending edits only in other
                // tables and zero Accounts rows is never sent.
                if ((ds != null) && ds.HasChanges() && (ds.Accounts.Count > 0))
                {
                    AccountBL.AccountUpdate(ds);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        public static bool AccountUpdateValidate(dsAccount.AccountsRow rowAccount, ref string errMsg)
        {
            // Returns AccountBL's verdict as is. errMsg is passed by ref so the business layer can
            // set it for the caller.
            return AccountBL.AccountUpdateValidate(rowAccount, ref errMsg);
        }

        public static dsAccount GetSupervisorUsers(int userId)
        {
            dsAccount ds = null;

            try
            {
                ds = AccountBL.GetSupervisorUsers(userId);
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ds;
        }

        /// <summary>
        /// Gets the account data for the given user name.
        /// </summary>
        /// <param name="userName">The login name of the user.</param>
        public static dsAccount GetUserForLogin(string userName)
        {
            dsAccount ds = null;

            try
            {
                ds = AccountBL.GetUserForLogin(userName);
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ds;

        }

        #endregion
    }
}
