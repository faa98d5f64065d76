/*
 * Account business logic: it saves changed account rows to the default database, checks whether an
 * account's phone numbers clash with those of other users, and passes user lookups through to
 * AccountDAL. Every member is static, and nothing is shared between calls.
 */
using System;
using System.Text;
using eyeShareService.DataEntities;
using eyeShareService.DataAccess;
using CommonInfrastructure.Helpers;
using CommonInfrastructure.Enums;

namespace eyeShareService.BusinessLogic
{
    public class AccountBL
    {
        /// <summary>
        /// The private constructor stops instances from being created, since every member is
        /// static.
        /// </summary>
        private AccountBL()
        {
        }


        public static void AccountUpdate(dsAccount ds)
        {
            if (ds != null)
            {
                // A null dataset, a dataset with no pending changes, or an empty Accounts table is
                // skipped silently, so no save is attempted.
                if (ds.HasChanges() && ds.Accounts.Count > 0)
                {
                    DataSetHelper.SaveDataSetToDefaultDb(ds, ds.Accounts.TableName, GroupCode.Accounts);
                }
            }
        }

        public static bool AccountUpdateValidate(dsAccount.AccountsRow rowAccount, ref string errMsg)
        {
            System.Data.DataSet dsPhoneChk = AccountDAL.GetAccountUpdateValid(rowAccount);

            // No rows from the check means no conflict, so the account is valid.
            if (dsPhoneChk.Tables[0].Rows.Count == 0)
            {
                return true;
            }

            bool voice = false;
            bool sms = false;

            // Each flag becomes true if any returned row's number equals the account's own number.
            for (int i = 0; i < dsPhoneChk.Tables[0].Rows.Count; i++)
            {
                voice |= dsPhoneChk.Tables[0].Rows[i]["Pnumber1"].Equals(rowAccount.Pnumber1);
                sms |= dsPhoneChk.Tables[0].Rows[i]["Pnumber2"].Equals(rowAccount.Pnumber2);
            }

            System.Text.StringBuilder str = new System.Text.StringBuilder("The following Phone numbers already exist for existing users:\n");
            // A number is listed only if it is non-empty. If neither is listed, false is still
            // returned and errMsg holds only the header line.
            if (voice && !String.IsNullOrEmpty(rowAccount.Pnumber1))
            {
                str.AppendLine("\t Voice Number");
            }
            if (sms && !String.IsNullOrEmpty(rowAccount.Pnumber2))
            {
                str.AppendLine("\t SMS Number");
            }

            errMsg = str.ToString();

            return false;
        }

        public static dsAccount GetSupervisorUsers(int userId)
        {
            dsAccount ds = new dsAccount();


            ds = AccountDAL.GetSupervisorUsers(userId);

            return ds;
        }
        public static dsAccount GetUserForLogin(string userName)
        {
            // The empty dataset made here is replaced by the one AccountDAL returns.
            dsAccount ds = new dsAccount();


            ds = AccountDAL.GetUserForLogin(userName);

            return ds;
        }
    }
}
