/*
 * Derives the signed-in user's role, and the user's permission on a duty, from the
 * LoggedInUserState kept in the session. Both methods read the same session entry and fall back to
 * a default value when that entry or its account row is absent. The duty permission also joins the
 * duty's account and user tables loaded from DutyManager.
 */
using System;
using System.Linq;
using CommonInfrastructure.Enums;
using CommonInfrastructure.Utilities;
using CommonUiInfrastructure.Helpers;
using eyeShareService.DataEntities;
using eyeShareUiInfrastructure.State;

namespace eyeShareUiInfrastructure.Managers
{
    public class PermissionManager
    {
        public static UserRole GetCurrentUserRole()
        {
            // Stays the enum's zero value when the session has no user state or no account row.
            UserRole currUserRole = default(UserRole);
            LoggedInUserState userState = SessionHelper.GetValueFromSession<LoggedInUserState>("LoggedInUserState");
            dsAccount.AccountsRow accountNetworker = null;

            if (userState != null) 
            {
                accountNetworker = userState.UserAccountRow;
            }
            if (accountNetworker !=null)
            {
                currUserRole = CommonUtilities.ParseEnum<UserRole>(accountNetworker.Role.ToString());
            }

            return currUserRole;
        }

        public static PermissionLevel GetCurrentUserPermissionOnDuty(int dutyId)
        {
            PermissionLevel userPermission = PermissionLevel.NoAccess;

            LoggedInUserState userState = SessionHelper.GetValueFromSession<LoggedInUserState>("LoggedInUserState");
            dsAccount.AccountsRow currentUserAccount = null;
            if (userState != null)
            {
                currentUserAccount = userState.UserAccountRow;
            }
            // A negative id, such as DutyState's unset -1, gets NoAccess before any table is
            // loaded.
            if (currentUserAccount == null || dutyId < 0)
            {
                return PermissionLevel.NoAccess;
            }
            dsDutyData.AccountsDataTable accountsTable = DutyManager.Instance.GetAccountsDT(dutyId);
            dsDutyData.Duty_UsersDataTable dutyUsersTable = DutyManager.Instance.GetDuty_UsersDT(dutyId);

            // The join plus the filter keep the current user's account rows that have a
            // non-deleted duty-user entry.
            var queryResult = from accounts in accountsTable // Let's do an inner join between these two tables
                              join users in dutyUsersTable
                              on accounts.Unumber equals users.UserId

                              where users.Deleted == 0 &&          // Take only those which are not deleted
                                     users.UserId == currentUserAccount.Unumber
                              select accounts;                    // Select from the account table

            // Only exactly one match grants a level; none or several leave NoAccess. Count() and
            // Single() each run the query again.
            if (queryResult != null && queryResult.Count() == 1)
            {
                userPermission = CommonUtilities.ParseEnum<PermissionLevel>(queryResult.Single().PermissionId.ToString());
            }

            return userPermission;
        }
    }
}
