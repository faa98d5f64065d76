using System;

namespace eyeShareUiInfrastructure.Structs
{

    /// <summary>
    /// Time range whose setters reject a start later than its end; equal times are allowed.
    /// </summary>
    public class Shift
    {
        /// <summary>
        /// Defaults cover the full range so the first setter call cannot fail its check.
        /// </summary>
        private DateTime startTime = DateTime.MinValue;
        private DateTime endTime = DateTime.MaxValue;
        int shiftIdx = -1;

        #region Constructors

        /// <summary>
        /// When the check is skipped, the fields are set directly; otherwise the values go through
        /// the validating setters.
        /// </summary>
        public Shift(DateTime start, DateTime end, bool overrideRangeCheck)
        {
            if (overrideRangeCheck)
            {
                this.startTime = start;
                this.endTime = end;
            }
            else
            {
                StartTime = start;
                EndTime = end;
            }
        }


        /// <summary>
        /// Start is set first against the default end of MaxValue, so any start passes and then the
        /// end is checked.
        /// </summary>
        public Shift(DateTime start, DateTime end)
        {
            StartTime = start;
            EndTime = end;
        }

        public Shift(DateTime start, DateTime end, int shiftIdx):this(start, end)
        {
            this.shiftIdx = shiftIdx;
        }

        /// <summary>
        /// Both ends are MinValue: a zero-length shift.
        /// </summary>
        public Shift()
        {
            StartTime = DateTime.MinValue;
            EndTime = DateTime.MinValue;
        }
        #endregion Constructors
        public DateTime StartTime
        {
            get { return startTime; }
            set
            {
                if (isRangeValid(value, endTime))
                {
                    startTime = value;
                }
                else
                {
                    throw new Exception("Start time must be earlier than End time");
                }
            }
        }

        public DateTime EndTime
        {
            get { return endTime; }
            set
            {
                if (isRangeValid(startTime, value))
                {
                    endTime = value;
                }
                else
                {
                    throw new Exception("End time must be later than Start time");
                }
            }
        }

        public int ShiftIdx
        {
            get { return shiftIdx; }
        }

        /// <summary>
        /// Equality passes, so zero-length shifts are valid.
        /// </summary>
        private bool isRangeValid(DateTime start, DateTime end)
        {
            return DateTime.Compare(start, end) <= 0;
        }

        public override string ToString()
        {
            return "Start: " + startTime + " End: " + endTime;
        }

        public bool StartsBefore(Shift shift)
        {
            return this.StartTime < shift.StartTime;
        }

        public bool StartsAfter(Shift shift)
        {
            return this.StartTime > shift.StartTime;
        }

        public bool EndBefore(Shift shift)
        {
            return this.EndTime < shift.EndTime;
        }

        public bool EndAfter(Shift shift)
        {
            return this.EndTime > shift.EndTime;
        }

        /// <summary>
        /// Checks if CurrentShift start time is same as the given shift's end time (adjecency from the right)
        /// </summary>
        /// <param name="shift">Shift to compare to</param>
        /// <returns>True if current shift start time is the same as the given shift's end time, otherwise False</returns>
        public bool IsAdjucentTo(Shift shift)
        {
            return this.StartTime == shift.EndTime;
        }

        /// <summary>
        /// Checks whether a given date is wihtin this shift.
        /// </summary>
        /// <param name="date"></param>
        /// <returns></returns>
        public bool IsOverlappingTime(DateTime date)
        {
            // Both ends are inclusive.
            return this.StartTime <= date && this.EndTime >= date;
        }
    }
}
