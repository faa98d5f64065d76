/*
 * Decides whether a UTC instant falls inside a time frame row. The instant, the row's date bounds
 * and its daily start and end times are all converted into the row's own time zone. The code then
 * checks the date range, the day flag in the Days string, and the daily window, which may cross
 * midnight. The id overload first loads the row through a new data context built from the static
 * connection string.
 */
using System;
using System.Linq;
using RuleEvaluator;
using RuleEvaluator.Data;

namespace Utilities
{
    public class TimeHelper
    {
        /// <summary>
        /// Checks whether a given UTC time fits inside a given Time Frame ( time value in UTC )
        /// </summary>
        public static bool IsInTimeFrame(int timeFrameId, DateTime time)
        {
            // Precondition: RuleEvaluator.connectionString must already be set, or this method
            // throws.
            string cs = RuleEvaluator.RuleEvaluator.connectionString;
            if (String.IsNullOrEmpty(cs))
            {
                throw new Exception("[TimeHelper:IsInTimeFrame]: connection string is null, cannot get Time Frame row");
            }

            ConditionDataDataContext cddc = new ConditionDataDataContext(cs);

            TimeFrameDB row = null;
            // A missing id makes the method return false; a duplicate tnumber makes
            // SingleOrDefault throw.
            row = cddc.TimeFrameDBs.SingleOrDefault(tf => tf.tnumber == timeFrameId);

            return ((row != null) && IsInTimeFrame(row, time));
        }

        /// <summary>
        /// Checks whether a given UTC time fits inside a given Time Frame row ( time value in UTC )
        /// </summary>
        public static bool IsInTimeFrame(TimeFrameDB row, DateTime utcTime)
        {
            TimeZoneInfo localTZI;
            try
            {
                // TimeZone must be a system time zone id; any lookup failure is rethrown with the
                // id attached.
                localTZI = TimeZoneInfo.FindSystemTimeZoneById(row.TimeZone);
            }
            catch (Exception ex)
            {
                throw new Exception("Could not get time zone from TimeZoneId " + row.TimeZone , ex);
            }

            DateTime localTime = utcTime.ToLocal(localTZI);

            // Sdate and Edate must have values, since reading Nullable.Value throws when they are
            // null.
            if (row.Sdate.Value.ToLocal(localTZI) > localTime || row.Edate.Value.ToLocal(localTZI) < localTime)
                return false;

            DateTime localDayTime = localTime;
            DayOfWeek localDayOfWeek = localDayTime.DayOfWeek;

            bool isInTimeFrame = false;
            int daysOffset;
            // daysOffset becomes -1 when the local time is earlier than the start time, meaning
            // the window that applies began the day before.
            if (IsDaySelected(row, localDayTime, localTZI, out daysOffset))
            {
                DateTime[] localTimeFrame = GetLocalTimeFrameForDay(row, localTime, localTZI); 
                // Example: Stime 22:00, Etime 02:00, time Tue 01:00. The Monday flag is checked
                // and the offset is -1. Tuesday's window of 22:00 to Wed 02:00 shifts to Mon 22:00
                // to Tue 02:00, and 01:00 falls inside.
                isInTimeFrame |= (localTime >= localTimeFrame[0].AddDays(daysOffset) && localTime <= localTimeFrame[1].AddDays(daysOffset));
            }

            return isInTimeFrame;
        }

        private static DateTime[] GetLocalTimeFrameForDay(TimeFrameDB row, DateTime localTime, TimeZoneInfo localTZI)
        {
            DateTime localStime = row.Stime.Value.ToLocal(localTZI);
            DateTime localEtime = row.Etime.Value.ToLocal(localTZI);

            DateTime startDateTime = new DateTime(localTime.Year, localTime.Month, localTime.Day, localStime.Hour, localStime.Minute, localStime.Second);
            DateTime endDateTime = new DateTime(startDateTime.Ticks);

            // A negative duration means the window crosses midnight, as with 22:00 to 02:00 (-20h
            // + 1 day = 4h). Equal start and end times give a full 24 hours.
            TimeSpan tframeDuration = localEtime.TimeOfDay - localStime.TimeOfDay;
            endDateTime = endDateTime.Add(tframeDuration);
            if (tframeDuration.Ticks <= 0)
            {
                endDateTime = endDateTime.AddDays(1);
            }

            return new DateTime[]{startDateTime, endDateTime};
        }

        private static bool IsDaySelected(TimeFrameDB row, DateTime localTime, TimeZoneInfo localTZI, out int DaysOffset)
        {
            DaysOffset = 0;
            DayOfWeek localDayOfWeek = localTime.DayOfWeek;
            bool isDaySelected = false;

            DateTime localTframeStimeOnly = row.Stime.Value.ToLocal(localTZI);
            TimeSpan timeOffset = localTime.TimeOfDay - localTframeStimeOnly.TimeOfDay;

            // If timeOffset is negative it means it's still "yesterday" in the timeframe
            if (timeOffset.Ticks < 0)
            {
                // DayOfWeek counts from Sunday = 0, so the Days index 0 is Sunday. For Sunday, (0
                // - 1) % 7 is -1 in C#, and adding 7 gives 6, which is Saturday.
                int dayIndex = ((int)localDayOfWeek - 1) % 7;
                if (dayIndex < 0) dayIndex += 7;

                // Days must hold at least seven characters; a day counts as selected only when its
                // character is '1'.
                isDaySelected = row.Days[dayIndex].Equals('1');
                DaysOffset = -1;
            }
            else
            {
                isDaySelected = row.Days[(int)localDayOfWeek].Equals('1');
            }
            return isDaySelected;
        }
    }
}
