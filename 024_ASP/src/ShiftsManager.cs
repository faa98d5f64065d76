/*
 * Computes shift slots and overlaps for duty-detail rows. GetTimeFramesArray turns a time-frames
 * table into boundaries, GetShiftsFromTimeFrame expands them into dated slots, and AddShiftInTime
 * picks the slot holding a moment and narrows it against neighbouring rows of the same duty and
 * level. GetConflictingRows finds overlapping rows of one user and level, and ResolveConflict cuts
 * a shift into the pieces other shifts leave free. All methods are static and share no state.
 */
using System;
using System.Collections.Generic;
using System.Data.Linq;
using System.Linq;
using System.Web;
using eyeShareUiInfrastructure.Structs;
using System.Data;
using eyeShareService.DataEntities;
using DutyDetailsRow = eyeShareService.DataEntities.dsDutyData.DutyDetailsRow;
using DutyDetailsDataTable = eyeShareService.DataEntities.dsDutyData.DutyDetailsDataTable;
using DutyTimeFramesDataTable = eyeShareService.DataEntities.dsDutyData.DutyTimeFramesDataTable;

public class ShiftsManager
{
    /// <summary>
    /// The user, level and row id come from the row being moved, so that row never counts as
    /// conflicting with its own old times.
    /// </summary>
    public static bool IsNewTimeConflicting(DateTime newStart, DateTime newEnd, eyeShareService.DataEntities.dsDutyData.DutyDetailsRow changingApp, DutyDetailsDataTable DutyDetails)
    {
        var userId = changingApp.UserId;
        var userLevel = changingApp.UserLevel;
        var dutyId = changingApp.DutyId;
        var appId = changingApp.ID;
        var conflictingRows = GetConflictingRows(newStart, newEnd, userId, userLevel, dutyId, appId, DutyDetails);
        if (conflictingRows != null)
            return conflictingRows.Length > 0;
        return false;
    }

    public static DutyDetailsRow[] GetConflictingRows(DateTime StartTime, DateTime EndTime, int userId, int userLevel, int dutyId, int appId, DutyDetailsDataTable DutyDetails)
    {
        // Deleted rows and the row with appId are skipped. Every clause needs a strict inequality
        // at a shared end, so an existing 08:00–12:00 row and a new 12:00–16:00 range do not
        // conflict.
        return DutyDetails.Where(dd =>
            dd.RowState != DataRowState.Deleted &&
            dd.ID != appId &&
            dd.UserLevel == userLevel &&
            dd.UserId == userId &&
            (
                (EndTime > dd.StartTime && StartTime < dd.EndTime) ||
                (EndTime > dd.StartTime && StartTime <= dd.StartTime) ||
                (StartTime < dd.EndTime && EndTime >= dd.EndTime)
            )
        ).ToArray();
    }

    /// <summary>
    /// Returns null when the moment falls in no single slot, or when the user already has a row on
    /// this duty and level overlapping the narrowed slot.
    /// </summary>
    public static eyeShareUiInfrastructure.Structs.Shift AddShiftInTime(DateTime time, int dutyId, int userId, int userLevel, DutyDetailsDataTable DutyDetails, DutyTimeFramesDataTable tbl_TimeFrames)
    {
        // get the shifts - according to day to add and time as start of shift
        var shift = GetShiftsFromTimeFrame(time, time, GetTimeFramesArray(tbl_TimeFrames));

        if (shift.Length == 1)
        {
            // Candidates are non-deleted rows of this duty and level, for any user, within two
            // days either side of the moment.
            var before = DutyDetails.Where(dd => dd.RowState != DataRowState.Deleted && dd.DutyId == dutyId && dd.UserLevel == userLevel && dd.StartTime >= time.AddDays(-2) && dd.EndTime < time.AddDays(2));

            var IntersectionsBefore = before.Where(dd => dd.EndTime <= time && dd.EndTime > shift[0].StartTime);
            var IntersectionsAfter = before.Where(dd => dd.StartTime > time && dd.StartTime < shift[0].EndTime);
            if (IntersectionsBefore.Count() > 0 )
                try
                {
                    // Moves the slot start to the latest end among rows finishing inside the slot
                    // at or before the moment; slot 08:00–16:00, moment 10:00, a row ending 09:00
                    // and another starting 14:00 give 09:00–14:00.
                    shift[0].StartTime = IntersectionsBefore.Where(dd => dd.EndTime <= time).OrderByDescending(dd => dd.EndTime).FirstOrDefault().EndTime;
                }
                catch (Exception ex) { }

            if (IntersectionsAfter.Count() > 0)
                try
                {
                    shift[0].EndTime = IntersectionsAfter.Where(dd => dd.StartTime >= time).OrderBy(dd => dd.StartTime).FirstOrDefault().StartTime;
                }
                catch (Exception ex) { }

            // Checks the narrowed slot against this user's own rows; any overlap rejects the
            // shift.
            var intersectings = before.Where(dd => dd.UserId == userId && shift[0].StartTime < dd.EndTime && shift[0].EndTime > dd.StartTime);
            var count = intersectings.ToArray().Length;
            if (count > 0)
                return null;
            else
                return shift[0];
        }

        return null;
    }

    /// <summary>
    /// Each slot's ShiftIdx is its boundary index; with _start equal to _end, as AddShiftInTime
    /// calls it, only the slot containing that moment is kept.
    /// </summary>
    public static Shift[] GetShiftsFromTimeFrame(DateTime _start, DateTime _end, DateTime[] timeFrames)
    {
        if (DateTime.Compare(_start, _end) > 0)
        {
            throw new Exception("Start time must be earlier than End time");
        }

        List<Shift> shifts = new List<Shift>();

        DateTime tmpStart = _start;
        TimeSpan shiftDuration = new TimeSpan(0);
        // Starting a day early lets a slot that began yesterday and runs past midnight be found:
        // boundaries 06:00, 14:00, 22:00 and 06:00 next day with a moment of 03:00 yield the
        // 22:00–06:00 slot with index 2.
        if (timeFrames[0].TimeOfDay > _start.TimeOfDay)
            tmpStart = _start.AddDays(-1);
        DateTime rangeStart = _start;

        while (DateTime.Compare(_start, _end) <= 0)
        {
            for (int i = 0; i < timeFrames.Length - 1; ++i)
            {
                TimeSpan span = (timeFrames[i + 1] - timeFrames[i]);
                DateTime thsStart = new DateTime(tmpStart.Year, tmpStart.Month, tmpStart.Day, timeFrames[i].Hour, timeFrames[i].Minute, timeFrames[i].Second);
                DateTime thsEnd = thsStart + span;
                // Keeps slots that end after the range start and begin no later than _end, so a slot
                // ending exactly at the range start is left out.
                if (DateTime.Compare(thsEnd, rangeStart) > 0 && DateTime.Compare(_end, thsStart) >= 0)
                    shifts.Add(new Shift(thsStart, thsEnd, i));

                // Carrying the end forward puts the next slot on the right date once a slot
                // crosses midnight.
                tmpStart = thsEnd;
            }
            _start = _start + new TimeSpan(1, 0, 0, 0);
        }

        return shifts.ToArray();
    }

    /// <summary>
    /// n rows give n+1 boundaries, each row's start in table order plus the last row's end, so slot
    /// i matches row i; no rows give one 24-hour slot from midnight.
    /// </summary>
    public static DateTime[] GetTimeFramesArray(DutyTimeFramesDataTable tbl_TimeFrames)
    {
        DateTime[] frames;
        if (tbl_TimeFrames == null || tbl_TimeFrames.Count == 0)
        {
            frames = new DateTime[] { new DateTime(2000, 1, 1), new DateTime(2000, 1, 2) };
        }
        else
        {
            frames = new DateTime[tbl_TimeFrames.Count + 1];
            for (int i = 0; i < tbl_TimeFrames.Count; ++i)
            {
                frames[i] = tbl_TimeFrames[i].StartTime;
            }
            frames[frames.Length - 1] = tbl_TimeFrames[tbl_TimeFrames.Count - 1].EndTime;
        }
        return frames;
    }

    /// <summary>
    /// Walks the conflicts in the order given with a cursor from the shift start, keeping each gap
    /// before the next conflict and jumping the cursor to the furthest end seen. Shift 08:00–16:00
    /// with conflicts 10:00–11:00 and 13:00–14:00 gives 08:00–10:00, 11:00–13:00 and 14:00–16:00,
    /// all with the original index.
    /// </summary>
    public static List<Shift> ResolveConflict(Shift shift, IOrderedEnumerable<Shift> conflictingShifts)
    {
        List<Shift> retVal = new List<Shift>();
        if (!conflictingShifts.Any())
        {
            retVal.Add(shift);
            return retVal;
        }

        DateTime newShiftStart = shift.StartTime;
        DateTime newShiftEnd = shift.EndTime;
        int shiftIndex = shift.ShiftIdx;

        List<DateTime> newTimeList = new List<DateTime>();

        DateTime cursor = newShiftStart;
        foreach (Shift conflict in conflictingShifts)
        {
            if (conflict.StartTime > cursor && cursor < newShiftEnd)
            {
                newTimeList.Add(cursor);
                newTimeList.Add(conflict.StartTime < newShiftEnd ? conflict.StartTime : newShiftEnd);
            }
            if (conflict.EndTime > cursor)
                cursor = conflict.EndTime;
        }

        if (cursor < newShiftEnd)
        {
            newTimeList.Add(cursor);
            newTimeList.Add(newShiftEnd);
        }

        newTimeList.Sort();

        Queue<DateTime> queue = new Queue<DateTime>(newTimeList);

        while (queue.Count > 0)
        {
            Shift sh = new Shift(queue.Dequeue(), queue.Dequeue(), shiftIndex);
            retVal.Add(sh);
        }
        return retVal;
    }
}
