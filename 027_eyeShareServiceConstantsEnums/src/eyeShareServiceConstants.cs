/*
 * Holds fixed string names in nested structs: one group of stored procedure names and one group of
 * DataSet names. Callers read them as static members, such as
 * eyeShareServiceConstants.StoreProcedure.Name.GetAllSites, so no instance is needed.
 */
namespace eyeShareService.ConstantsEnums
{
    public class eyeShareServiceConstants
    {
        #region STORE PROCEDURE

        public struct StoreProcedure
        {
            /// <summary>
            /// These fields are static but neither const nor readonly, so any code can reassign a
            /// name at runtime and later readers see the new value.
            /// </summary>
            public struct Name
            {
                public static string DutyDetails_DeleteFutureAssignmentsOfUserId = "stp_DutyDetails_DeleteFutureAssignmentsOfUserId";
                public static string DutyDetails_PartialSelectByDutyId = "stp_DutyDetails_PartialSelectByDutyId";
                public static string FillDutyDataByDutyId = "stp_FillDutyDataByDutyId";
                public static string FillDutyDataByUserId = "stp_FillDutyDataByUserId";
                /// <summary>
                /// The field name differs from the string it holds, so callers asking for
                /// FillSettingsData get stp_TBL_Settings_SelectAll.
                /// </summary>
                public static string FillSettingsData = "stp_TBL_Settings_SelectAll";
                public static string FillUserData = "stp_FillUserDetails";
                public static string GetUserLogin = "stp_GetUserForLogin";
                public static string GetAllDuties = "stp_Duty_SelectAll";
                public static string GetAllSites = "stp_Sites_SelectAll";
                public static string GetUsersList = "stp_GetUsersListByName";
                public static string GetUsersPhoneNumbers = "stp_GetUsersMatchingPhoneNumbers";
                public static string GetLicenseKey = "stp_Settings_GetLicenseKey";
                public static string GetDutyDataByTimeFrame = "stp_DutyDetails_GetDutyDataByTimeFrame";
                public static string GetSupervisorUsers = "stp_GetSupervisorUsers";
            }
        }

        #endregion //STORE PROCEDURE

        #region Data Sets for eyeShareService

        /// <summary>
        /// Unlike the procedure names, these are const, so their values are compiled into calling
        /// assemblies and a change needs those callers rebuilt.
        /// </summary>
        public struct DataSetsName
        {
            public const string AllDutyDataSet = "AllDutyDataSet";
            public const string DutyDataSet = "DutyDataSet";
            public const string AccountDataSet = "AccountDataSet";
            public const string SupervisorUsersAccountDataSet = "SupervisorUsersAccountDataSet";
            public const string SettingsDataSet = "SettingsDataSet";
        }

        #endregion
    }
}
