/*
 * Exposes the account, duty, user, site and settings operations as one static facade. Each public
 * method hands its arguments unchanged to one static method on AccountWF, DutyWF, GeneralDataWF or
 * SettingWF and returns that method's result as is. No method here keeps state, validates input or
 * catches exceptions, so a workflow method's errors reach the caller directly.
 */
using System;
using System.Linq;
using eyeShareService.Workflow;
using eyeShareService.DataEntities;

namespace eyeShareService.ServiceInterface
{
    /// <summary>
    /// Holds only static methods and no fields, so callers never create an instance.
    /// </summary>
    public class eyeShareServiceSI
    {
        #region Accounts

        public static void AccountUpdate(dsAccount ds)
        {
            AccountWF.AccountUpdate(ds);
        }

        /// <summary>
        /// errMsg is passed by ref, so the workflow method writes its message into the caller's own
        /// string variable.
        /// </summary>
        public static bool AccountUpdateValidate(dsAccount.AccountsRow rowAccount, ref string errMsg)
        {
            return AccountWF.AccountUpdateValidate(rowAccount, ref errMsg);
        }


        public static dsAccount GetSupervisorUsers(int userId)
        {
            return AccountWF.GetSupervisorUsers(userId);
        }

        public static dsAccount GetUserForLogin(string userName)
        {
            return AccountWF.GetUserForLogin(userName);
        }

        #endregion


        /// <summary>
        /// Update duty tables.
        /// </summary>
        public static void DutyTablesUpdate(dsDutyData ds)
        {
            DutyWF.DutyTablesUpdate(ds);
        }

        /// <summary>
        /// Get all dutyes owned by a specific user.
        /// </summary>
        public static dsDutyData FillDutyDataByUserId(int userId)
        {
            return DutyWF.FillDutyDataByUserId(userId);
        }

        /// <summary>
        /// Get duty data for a specific duty.
        /// </summary>
        public static dsDutyData FillDutyDataByDutyId(int dutyId)
        {
            return DutyWF.FillDutyDataByDutyId(dutyId);
        }

        /// <summary>
        /// The four arguments go on in the same order. Nothing here checks that from precedes to or
        /// that userLevel is in any range.
        /// </summary>
        public static dsDutyData.DutyDetailsDataTable FillPartialDutyDetailsByDutyId(int dutyId, int userLevel,
            DateTime from, DateTime to)
        {
            return DutyWF.FillPartialDutyDetailsByDutyId(dutyId, userLevel, from, to);
        }


        /// <summary>
        /// Fills in All the User
        /// </summary>
        public static dsUserData FillUserData()
        {
            // User data is loaded through DutyWF, not AccountWF, so changes to how users are
            // filled belong in the duty workflow.
            return DutyWF.FillUserData();
        }

        public static dsDutyData GetAllDuties()
        {
            return DutyWF.GetAllDuties();
        }


        /// <summary>
        /// Delete future assignments from a spceific day and on. Delete all assignment or just fro a specific user
        /// </summary>
        public static int DeleteAllFutureAssignments(int dutyId, int userId, DateTime startDate)
        {
            // The int returned by DutyWF is passed back unchanged.
            return DutyWF.DeleteAllFutureAssignments(dutyId, userId, startDate);
        }

        public static dsDutySummaryView GetDutyDataByTimeFrame(DateTime startTime, DateTime endTime)
        {
            return DutyWF.GetDutyDataByTimeFrame(startTime, endTime);
        }

        public static dsDutyData.AccountsDataTable GetUsersListByName(string name, int dutyId)
        {
            return DutyWF.GetUsersListByName(name, dutyId);
        }
        

        #region site

        /// <summary>
        /// Get site list items.
        /// </summary>
        public static dsSite GetSiteListItem()
        {
            // The singular facade name maps to the workflow's plural GetSiteListItems.
            return GeneralDataWF.GetSiteListItems();
        }

        public static dsSettings FillSettingsData()
        {
            return SettingWF.FillSettingsData();
        }

        /// <summary>
        /// Each call goes straight to SettingWF, with nothing cached at this layer.
        /// </summary>
        public static string GetLicenseKey()
        {
            return SettingWF.GetLicenseKey();
        }

        
        #endregion



    }
}
