using System;

namespace Utilities
{
    /// <summary>
    /// extentions to DateTime class.
    /// </summary>
    public static class TimeHelperExtentionMethods
    {
        /// <summary>
        /// convert a DateTime instance to local time.
        /// </summary>
        /// <param name="dt">The input time. [In UTC]</param>
        /// <param name="tzi">Local TimeZoneInfo to convert into.</param>
        /// <returns>[Local time]</returns>
        public static DateTime ToLocal( this DateTime dt, TimeZoneInfo tzi )
        {
            // ConvertTimeFromUtc throws if dt's Kind is Local. Unspecified is treated as UTC.
            return TimeZoneInfo.ConvertTimeFromUtc( dt, tzi );
        }
    }
}
