using System;
using eyeShareService.ServiceInterface;
using eyeShareService.DataEntities;

namespace ServicesGateway
{
   /// <summary>
   /// Gateway class made only of static methods, each passing its arguments unchanged to the method
   /// of the same name on eyeShareServiceSI and returning that result as it is. No method here
   /// checks input or catches exceptions, so null arguments and any exception thrown by
   /// eyeShareServiceSI reach the caller directly.
   /// </summary>
   public   class eyeShareServiceGateway

    {
        public static void AccountUpdate(eyeShareService.DataEntities.dsAccount ds)
        {
            eyeShareServiceSI.AccountUpdate(ds);
        }

        /// <summary>
        /// errMsg is passed by ref, so any value eyeShareServiceSI writes into it is visible to the
        /// caller after the call, next to the returned bool.
        /// </summary>
        public static bool AccountUpdateValidate(dsAccount.AccountsRow rowAccount, ref string errMsg)
        {
            return eyeShareServiceSI.AccountUpdateValidate(rowAccount, ref errMsg);
        }

        public static eyeShareService.DataEntities.dsAccount GetSupervisorUsers(int userId)
        {
            return eyeShareServiceSI.GetSupervisorUsers(userId);
        
        }

        public static eyeShareService.DataEntities.dsAccount GetUserForLogin(string userName)
        {
            return eyeShareServiceSI.GetUserForLogin(userName);
           
        }

       /// <summary>
       /// The name and dutyId are forwarded as given, so a null or empty name is handled only by
       /// eyeShareServiceSI.
       /// </summary>
       public static eyeShareService.DataEntities.dsDutyData.AccountsDataTable  GetUsersListByName(string name,int dutyId)
        {
            return eyeShareServiceSI.GetUsersListByName(name,dutyId);
        }

       public static void DutyTablesUpdate(eyeShareService.DataEntities.dsDutyData ds)
       {
           eyeShareServiceSI.DutyTablesUpdate(ds);
       }

       public static eyeShareService.DataEntities.dsDutyData FillDutyDataByUserId(int userId)
       {
           return eyeShareServiceSI.FillDutyDataByUserId( userId);
       }

       public static eyeShareService.DataEntities.dsDutyData FillDutyDataByDutyId(int dutyId)
       {
           return eyeShareServiceSI.FillDutyDataByDutyId(dutyId);
       }

       /// <summary>
       /// The four arguments keep their order. Nothing here checks that from is not later than to,
       /// or that userLevel is in any range.
       /// </summary>
       public static eyeShareService.DataEntities.dsDutyData.DutyDetailsDataTable  FillPartialDutyDetailsByDutyId(int dutyId,int userLevel,DateTime from,DateTime to)
       {
           return eyeShareServiceSI.FillPartialDutyDetailsByDutyId(dutyId, userLevel, from, to);
       }

       public static eyeShareService.DataEntities.dsUserData FillUserData()
       {
           return eyeShareServiceSI.FillUserData();
       }

       public static eyeShareService.DataEntities.dsDutyData GetAllDuties()
       {
           return eyeShareServiceSI.GetAllDuties();
       }

       public static eyeShareService.DataEntities.dsDutySummaryView GetDutyDataByTimeFrame(DateTime startTime, DateTime endTime)
       {
           return eyeShareServiceSI.GetDutyDataByTimeFrame(startTime,endTime);
       }

       /// <summary>
       /// The int result from eyeShareServiceSI is returned as it is.
       /// </summary>
       public static int DeleteAllFutureAssignments(int dutyId, int userId, DateTime startDate)
       {
           return eyeShareServiceSI.DeleteAllFutureAssignments(dutyId,userId,startDate);
           
       }

       public static dsSite GetSiteListItem()
       {
           return eyeShareServiceSI.GetSiteListItem();
       }

       public static dsSettings FillSettingsData()
       {
           return eyeShareServiceSI.FillSettingsData();
       }

       /// <summary>
       /// The key string is returned unchanged, with no check for null or empty.
       /// </summary>
       public static string GetLicenseKey()
       {
           return eyeShareServiceSI.GetLicenseKey();
       }
    }
}
