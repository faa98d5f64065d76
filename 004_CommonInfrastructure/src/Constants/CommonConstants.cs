/*
 * Groups string constants into nested structs that work only as namespaces, so callers write
 * qualified names such as CommonConstants.General.Cache. The General keys name appSettings entries
 * that ConfigurationHelper reads: the connection string, the cache and transaction expiry pairs,
 * and the transactions switch. Cache and Transaction also choose which expiry pair GetExpiryData
 * loads. Formats.Date is the exact pattern that the object-based date parsing in CommonUtilities
 * expects.
 */
namespace CommonInfrastructure.Constants
{
    /// <summary>
    /// Has no instance members, and its nested structs hold only const strings, which are compiled
    /// into each caller.
    /// </summary>
    public class CommonConstants
    {
        public struct Duty
        {
            public const string DutySettings = "DutySettings";
            public const string DutyId = "DutyId";
        }

        /// <summary>
        /// Patterns come in day-first and US month-first forms for a date and a date with time,
        /// plus a time-only pattern, all with 24-hour HH.
        /// </summary>
        public struct Formats
        {
            /// <summary>
            /// inParseDateTime passes this to TryParseExact after cutting the text at its first
            /// space, so a time part never reaches the pattern.
            /// </summary>
            public const string Date = "dd/MM/yyyy";
            public const string usDate = "MM/dd/yyyy";
            public const string Date_Time = "dd/MM/yyyy HH:mm:ss";
            public const string usDate_Time = "MM/dd/yyyy HH:mm:ss";
            public const string Time = "HH:mm:ss";
        }

        public struct General
        {
            public const string SystemCode = "SystemCode";
            public const string StoredProcedureList = "StoredProcedureList";
            public const string SysCode = "SysCode";
            public const string Type = "Type";
            /// <summary>
            /// ConnectionString, the ExpiryType/ExpiryValue pairs and IsTransactions are
            /// appSettings keys, so changing a value here changes which config entry is read.
            /// </summary>
            public const string ConnectionString = "ConnectionString";
            public const string Transaction = "Transaction";
            public const string IsUserAuthenticate = "IsUserAuthenticate";
            public const string IsGetDataFromDataBase = "IsGetDataFromDataBase";
            public const string LoggedInUserId = "LoggedInUserId";
            /// <summary>
            /// GetExpiryData switches on Cache and Transaction to pick which ExpiryType/ExpiryValue
            /// pair of settings to load.
            /// </summary>
            public const string Cache = "Cache";
            public const string ExpiryTypeCache = "ExpiryTypeCache";
            public const string ExpiryValueCache = "ExpiryValueCache";
            /// <summary>
            /// The value differs from the constant's name, so anything keyed by it uses
            /// IsAlreadyNotified.
            /// </summary>
            public const string IsSessionTimeoutAlreadyNotified = "IsAlreadyNotified";
            public const string QueryString = "QueryString";
            public const string ExpiryTypeTransaction = "ExpiryTypeTransaction";
            public const string ExpiryValueTransaction = "ExpiryValueTransaction";
            public const string IsTransactions = "IsTransactions";
            /// <summary>
            /// Value of a placeholder drop-down entry; the next two constants are its Hebrew and
            /// English captions.
            /// </summary>
            public const string DropDownListInitialItemValue = "-1";
            public const string DropDownListInitialItemTextHeb = "-- בחר --";
            public const string DropDownListInitialItemTextEng = "-- Choose --";
            public const string TableName = "TableName";
        }

        public struct StoredProcedures
        {
            public struct Names
            {
                /// <summary>
                /// Schema-qualified procedure name. The parameter below carries the @ prefix that
                /// SQL Server parameter names use.
                /// </summary>
                public const string SelectStoredProcedure = "dbo.Stp_StoredProcedure_Select";
            }

            public struct ParametersNames
            {
                public const string GroupCode = "@GroupCode";
            }
        }


        public struct DutySettings
        {
            public const string IsLocalTimeZone = "IsLocalTimeZone";
        }

        public struct ErrorMessages
        {
            /// <summary>
            /// Each message is a single-quoted script string literal with escaped inner quotes,
            /// holding HTML with a red Error! heading and black explanation text. Altering the
            /// outer quotes or the escapes would break that literal where it is embedded.
            /// </summary>
            public const string SchedulerDragForbiddenPast = "'<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Shift cannot be dragged to past. Action will be cancelled.</span>'";
            public const string SchedulerNewShiftEndsInPast = "'<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>A shift that had already ended cannot be added. Please make sure you do not assign shifts in the past. Action will be cancelled.</span>'";
            public const string SchedulerDragForbiddenConflict = "'<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Shift cannot be dragged to a conflicting time frame, Concurrent assignments of same user are forbidden. Action will be cancelled.</span>'";
            public const string SchedulerDeleteAlreadyStarted = "'<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Shift cannot be deleted if it has already started. Action will be cancelled.</span>'";
            public const string SchedulerNoUserSelected = "'<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Please select a user to be assigned first.</span>'";
            public const string SchedulerNoAppointmentSelected = "'<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>Please select a duty assignment first.</span>'";
            public const string SchedulerUserAlreadyAssigned = "'<h3 style=\\'color:red\\'>Error!</h3>  <span style=\\'color:black\\'>This user is already assigned in the selected time frame. Duplicate assignments of same user are forbidden. Action will be cancelled.</span>'";
        }
    }
}
