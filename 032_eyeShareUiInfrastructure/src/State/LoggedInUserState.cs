/*
 * Holds the session's signed-in user: the account row, plus the duty currently entered and the
 * permission on it. PermissionManager and ConcurrentSupervisorsManager read it. ResetDutyValues
 * returns the duty fields to their unset values.
 */
using CommonInfrastructure.Enums;
using eyeShareService.DataEntities;

namespace eyeShareUiInfrastructure.State
{
    public class LoggedInUserState
    {
        private PermissionLevel currPermissionOnDuty;
        public PermissionLevel CurrPermissionOnDuty
        {
            get { return currPermissionOnDuty; }
            set { currPermissionOnDuty = value; }
        }

        int currLoggedInDuty = -1;
        public int CurrLoggedInDuty
        {
            get { return currLoggedInDuty; }
            set { currLoggedInDuty = value; }
        }

        private dsAccount.AccountsRow userAccountRow;
        public dsAccount.AccountsRow UserAccountRow
        {
            get { return userAccountRow; }
            set { userAccountRow = value; }
        }

        /// <summary>
        /// Derived from the account row, and -1 when none is set. ConcurrentSupervisorsManager
        /// compares it to decide whether a duty's holder is the same user.
        /// </summary>
        public int UserId
        {
            get
            {
                if (userAccountRow != null)
                {
                    return UserAccountRow.Unumber;
                }
                return -1;
            }
        }

        public void ResetDutyValues()
        {
            currLoggedInDuty = -1;
            currPermissionOnDuty = PermissionLevel.NoAccess;
        }
    }
}
