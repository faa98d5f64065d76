/*
 * Holds a selected shift: its id, its ShiftAssignmentInfo, related element id strings, a loose
 * list of objects, and a start and end time. The class is serializable, so every member it holds
 * must be serializable too.
 */
using System;
using System.Collections.Generic;
using System.Web;

namespace eyeShareUiInfrastructure.State
{
    [Serializable]
    public class SelectedShiftState
    {
        int shiftId;
        public int ShiftId
        {
            get { return shiftId; }
            set { shiftId = value; }
        }

        public ShiftAssignmentInfo SelectedApp;

        List<string> elementsIds = new List<string>();
        public List<string> ElementIds
        {
            get { return elementsIds; }
            set { elementsIds = value; }
        }

        public List<object> CurrApps = new List<object>();

        private DateTime start;
        public DateTime Start
        {
            get { return start; }
            set { start = value; }
        }

        private DateTime end;
        public DateTime End
        {
            get { return end; }
            set { end = value; }
        }
    }
}
