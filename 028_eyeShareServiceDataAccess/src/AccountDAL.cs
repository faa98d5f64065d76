/*
 * Reads account data through stored procedures. Each method gets its own Database from
 * BaseDAL.GetDatabase, binds input parameters and fills a new DataSet that it hands to the caller.
 * Two methods fill the Accounts table of a typed dsAccount, and one fills an untyped DataSet.
 */
using System;
using System.Data;
using System.Data.Common;
using Microsoft.Practices.EnterpriseLibrary.Data;

using eyeShareService.DataEntities;
using static eyeShareService.ConstantsEnums.eyeShareServiceConstants;

namespace eyeShareService.DataAccess
{
    public static class AccountDAL
    {
        public static DataSet GetAccountUpdateValid(dsAccount.AccountsRow row)
        {
            DataSet retValue = new DataSet();

            Database database = BaseDAL.GetDatabase();

            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.GetUsersPhoneNumbers);
            // Only Unumber, Pnumber1 and Pnumber2 are taken from the given row; its other columns
            // are not sent.
            database.AddInParameter(dbCommand, "@UserId", DbType.Int32, row.Unumber);
            database.AddInParameter(dbCommand, "@Pnumber1", DbType.String, row.Pnumber1);
            database.AddInParameter(dbCommand, "@Pnumber2", DbType.String, row.Pnumber2);
            
            // The result set is stored in a table named exactly "UserPhoneNumers", so callers must
            // read it by that spelling.
            database.LoadDataSet(dbCommand, retValue, "UserPhoneNumers");

            return retValue;

        }

        public static dsAccount GetUserForLogin(string userName)
        {
            dsAccount dsLoggedInUsers = new dsAccount();

            Database database = BaseDAL.GetDatabase();

            DbCommand dbCommand;

            dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.GetUserLogin);

          
            database.AddInParameter(dbCommand, "@userName", DbType.String, userName);

            // Matching rows fill the typed Accounts table; when the procedure returns no rows, the
            // table is empty and the dataset is still returned.
            database.LoadDataSet(dbCommand, dsLoggedInUsers, dsLoggedInUsers.Accounts.TableName);

            return dsLoggedInUsers;
        }

        public static dsAccount GetSupervisorUsers(int userId)
        {
            dsAccount dsLoggedInUsers = new dsAccount();

            Database database = BaseDAL.GetDatabase();

            DbCommand dbCommand;

            dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.GetSupervisorUsers);
            database.AddInParameter(dbCommand, "@userId", DbType.String, userId);

            database.LoadDataSet(dbCommand, dsLoggedInUsers, dsLoggedInUsers.Accounts.TableName);

            return dsLoggedInUsers;
        }
    }
}
