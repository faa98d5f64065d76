/*
 * Shifts DateTime values between UTC and other time offsets, either from an offset string such as
 * "GMT+02:30" or from a minute count kept in the session under "TZOffset". The extension methods
 * read that count through SessionHelper, so they need a current HTTP session. The Convert methods
 * only forward to the matching To methods.
 */
using System;
using CommonInfrastructure.Utilities;
using CommonUiInfrastructure.Helpers;

namespace CommonUiInfrastructure.Utilities
{
    public static class CommonUiUtilities
    {
        public static DateTime ConvertUtcToSiteTimeZone(DateTime  universalTime, string timeZone, bool isDaylightSavingTime)
        {
            double hours  = 0;
            double minutes = 0;
            // The offset follows a '+' or a '-', as in "GMT+02:30" or "GMT-05:00". A string with
            // neither leaves the time unchanged, and in that case the daylight flag is ignored.
            string[] timeZoneParts = timeZone.Split('+', '-');
            double sign = timeZone.Contains("-") ? -1 : 1;
            if (timeZoneParts.Length > 1 && !string.IsNullOrEmpty(timeZoneParts[1]))
            {
                string[] offsetParts = timeZoneParts[1].Split(':');
                if (offsetParts.Length > 0)
                {
                    if (!string.IsNullOrEmpty(offsetParts[0]))
                    {
                        hours = CommonUtilities.ConvertToTemplate<double>(offsetParts[0]);
                    }
                    // Minutes are read only when they have at least two characters, so "GMT+2:5"
                    // gives 2 hours and 0 minutes.
                    if (offsetParts.Length > 1 && !string.IsNullOrEmpty(offsetParts[1]) && offsetParts[1].Length > 1)
                    {
                        minutes = CommonUtilities.ConvertToTemplate<double>(offsetParts[1]);
                    }
                }
                // The sign and then daylight saving apply to whole hours: "GMT-05:00" with the
                // flag gives -5 and then -4 hours.
                hours *= sign;
                minutes *= sign;
                if (isDaylightSavingTime)
                {
                    hours++;
                }
            }
            universalTime = universalTime.AddHours(hours);
            universalTime = universalTime.AddMinutes(minutes);
            return universalTime;
        }

        #region Time Zone
        public static DateTime ToClientLocalTime(this DateTime utcTime)
        {
            // The session offset is in minutes. It is subtracted here and added in
            // ToClientUniversalTime, so a TZOffset of 120 turns 12:00 into 10:00 here.
            int offSet = SessionHelper.GetValueFromSession<int>("TZOffset", 0) * -1;
            return (utcTime.AddMinutes(offSet));
        }

         public static DateTime ToClientUniversalTime(this DateTime utcTime)
        {
            int offSet = SessionHelper.GetValueFromSession<int>("TZOffset", 0);
            return (utcTime.AddMinutes(offSet));
        }

        public static DateTime ConvertToClientUniversalTime(this DateTime dt)
        {
            return ToClientUniversalTime(dt);
        }

        public static DateTime ConvertToClientLocalTime(this DateTime dt)
        {
            return ToClientLocalTime(dt);
        }
        #endregion
    }
}
