/*
 * Plain value structs that carry duty, time frame, user, profile, site and logged-in user data
 * between callers, with no logic of their own.
 */
using eyeShareUiInfrastructure.Structs;
using eyeShareUiInfrastructure.Structs.CommonStructs;
using eyeShareUiInfrastructure.Structs.FunctionParameters;

namespace eyeShareUiInfrastructure.Structs
{
    namespace FunctionParameters
    {
        /// <summary>
        /// Groups a duty's settings with its time frames and users so they can be passed as one
        /// argument.
        /// </summary>
        public struct DutyDetails
        {
            public int DutyId;
            public int Site;
            public int FollowTheSun;
            public int TimeFrameNumber;
            public TimeFrame[] TimeFrames;
            public User[] Users;
        }

        /// <summary>
        /// Start and end are held as separate hour and minute strings, not as DateTime values.
        /// </summary>
        public struct TimeFrame
        {
            public string StartTimeHour;
            public string StartTimeMinute;
            public string EndTimeHour;
            public string EndTimeMinute;
        }

        public struct User
        {
            public int Id;
            public string Name;

        }

        public struct UserProfile
        {
            public string Description;
            public string Email;
            public string EmployeeNumber;
            public string FirstName;
            public string HomePhoneNumber;
            public string LastName;
            public string MobileNumber;
            public string MobileNumber2;
            public string Office;
            public string PhoneNumber;
            public string Site;
            public string SkypeName;
            public string UserColor;
            public string UserName;
            public string WorkPhoneNumber;
            public int Role;
            public int SMSLength;
        }

        public struct SiteDetails
        {
            public string Name;
            public string TimeZone;
        }
    }
    namespace CommonStructs
    {
        /// <summary>
        /// Identifies the logged-in user and the duty they are working in.
        /// </summary>
        public struct LoggedInUserData
        {
            public int LoggedInUserId;
            public int LoggedInDutyId;
            public string EmployeeId;
            public string UserName;
            public string Title;
        }
    }
}
