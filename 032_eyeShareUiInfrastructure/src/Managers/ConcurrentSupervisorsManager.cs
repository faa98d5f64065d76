using System;
using System.Collections.Generic;
using System.Text;
using System.Linq;
using System.Threading;
using System.Web;
using CommonInfrastructure.Enums;
using CommonInfrastructure.Utilities;
using eyeShareUiInfrastructure.State;

namespace eyeShareUiInfrastructure.Managers
{
    /// <summary>
    /// Process-wide registry that lets only one supervisor hold a duty at a time. dutyLog maps duty
    /// to holder and supervisorLog maps user to duty; the two maps must change together.
    /// </summary>
    public sealed class ConcurrentSupervisorsManager
    {
        /// <summary>
        /// Guards only the creation of the singleton.
        /// </summary>
        private static object syncRoot = new Object();
        /// <summary>
        /// Volatile so the double-checked read sees a fully constructed instance.
        /// </summary>
        private static volatile ConcurrentSupervisorsManager instance;

        /// <summary>
        /// Lock order everywhere is the duty lock first, then the supervisor lock; keep it so to
        /// avoid deadlock.
        /// </summary>
        private ReaderWriterLockSlim lockSupervisorLog = new ReaderWriterLockSlim();
        private ReaderWriterLockSlim lockDutyLog = new ReaderWriterLockSlim();

        private Dictionary<int, int> supervisorLog = new Dictionary<int, int>();
        private Dictionary<int, LoggedInUserState> dutyLog = new Dictionary<int, LoggedInUserState>();
      
        #region Instance and default constructor

        private ConcurrentSupervisorsManager()
        {
        }

        public static ConcurrentSupervisorsManager Instance
        {
            get
            {
                if (instance == null)
                {
                    lock (syncRoot) // protect from threads
                    {
                        // Checked again inside the lock because another thread may have created
                        // the instance while this one waited.
                        if (instance == null)
                            instance = new ConcurrentSupervisorsManager();
                    }
                }
                return instance;
            }
        }
         #endregion

        /// <summary>
        /// Try to see duty as supervisor. If a supervisor has already started viewing a duty, a bool value wil be returned
        /// indicating that the current user can't see the duty, and with out parameter it will return the already logged in 
        /// supervisor's info. If there is no already logged in user, it wil return true.
        ///</summary>
        /// <param name="dutyId">This info will be filled into the suppervisorlog dictionary.</param>
        /// <param name="TryingToLogInUserData">The info of the user who want to see the duty. This info will be filled into the suppervisorlog dictionary.</param>
        /// <param name="loggedInUserData">If the bool value is false, the data of the logged in supervisor wil be returned.</param>
        public bool TryViewDutyAsSupervisor(int dutyId, LoggedInUserState TryingToLogInUserData, out LoggedInUserState loggedInUserData)
        {
            bool OKtoViewDuty = false;

            // Upgradeable read lets the lookup and the insert happen without another thread adding
            // the same duty in between; only one thread at a time can hold this mode.
            lockDutyLog.EnterUpgradeableReadLock();
            try
            {
                LoggedInUserState existingUserData;
                if (dutyLog.TryGetValue(dutyId, out existingUserData))
                {
                    // The same user reopening the duty is accepted without touching either map.
                    if (existingUserData.UserId == TryingToLogInUserData.UserId)
                    {
                        OKtoViewDuty = true;
                        loggedInUserData = null;
                    }
                    else // another supervisor has already logged in
                    {
                        OKtoViewDuty = false;
                        loggedInUserData = existingUserData;
                    }
                }
                else // no supervisor has made any changes to the duty yet, so this supervisot can do so
                {
                    loggedInUserData = null;
                    // Upgrading from the upgradeable read lock held above; the duty lock is taken
                    // before the supervisor lock, as in ClearSupervisorEntries.
                    lockDutyLog.EnterWriteLock();
                    lockSupervisorLog.EnterWriteLock();
                    try
                    {
                        dutyLog.Add(dutyId, TryingToLogInUserData);
                        // Overwrites any earlier duty of this user; ClearSupervisorEntries still
                        // releases every duty the user holds in dutyLog.
                        supervisorLog[TryingToLogInUserData.UserId] = dutyId;
                        OKtoViewDuty = true;
                    }
                    finally 
                    {
                        // Released in reverse order of acquisition.
                        lockSupervisorLog.ExitWriteLock();
                        lockDutyLog.ExitWriteLock();
                    }
                }
            }
            finally
            {
                lockDutyLog.ExitUpgradeableReadLock();
            }


            return OKtoViewDuty;
        }
        /// <summary>
        /// Releases the duties held by userId. Returns false when the user holds none.
        /// </summary>
        public bool ClearSupervisorEntries(int userId)
        {
            bool result = false;
            // Same order as TryViewDutyAsSupervisor: the duty lock first, then the supervisor
            // lock.
            lockDutyLog.EnterWriteLock();
            lockSupervisorLog.EnterWriteLock();
            try
            {
                int dutyId;
                if (supervisorLog.TryGetValue(userId, out dutyId))
                {
                    supervisorLog.Remove(userId);
                    dutyLog.Remove(dutyId);
                    result = true;
                }
                foreach (int heldDutyId in dutyLog.Where(e => e.Value.UserId == userId).Select(e => e.Key).ToList())
                    dutyLog.Remove(heldDutyId);
            }
            finally
            {
                lockSupervisorLog.ExitWriteLock();
                lockDutyLog.ExitWriteLock();
            }

            return result;
        }

        /// <summary>
        /// Builds a JavaScript ShowMessage call. Names are HTML-encoded, then JavaScript-encoded,
        /// because the text sits inside HTML within a single-quoted script string; the order
        /// matters.
        /// </summary>
        public static string ComposeWarningMessage(LoggedInUserState userState)
        {
            var accRow = userState.UserAccountRow;
            // Any role other than Administrator is shown as Supervisor. Requires a non-null
            // UserAccountRow.
            var roleR = CommonUtilities.ParseEnum<UserRole>(accRow.Role.ToString());
            string roleName = roleR == UserRole.Administrator ? "Administrator" : "Supervisor"; 
            StringBuilder sb = new StringBuilder();
            sb.AppendFormat("ShowMessage('<h3 style=\\'color:red\\'>Warning!</h3>  <span style=\\'color:black\\'>" +
                "{0} - {1}", roleName, HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(accRow.Uname)));
            // The employee number in brackets is added only when it is present.
            if (!string.IsNullOrEmpty(accRow.EmployeeNumber))
            {
                sb.AppendFormat("({0})", HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(accRow.EmployeeNumber)));
            }
            sb.Append(" is already logged in to this duty. You will not be able to make any" +
                " modifications to the duty until the user signs out.</span>');");

            return sb.ToString();
        }
    }
}
