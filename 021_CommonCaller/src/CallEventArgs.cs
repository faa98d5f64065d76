/*
 * Carries a call session, a UTC timestamp, a details string and a dial result, and its details
 * getter turns two disconnect-reason codes into readable text.
 */
using System;
using CommonCaller.CallerObjects;

namespace CommonCaller
{
    public class CallEventArgs : EventArgs
    {
        public CallSession CallSessionAttached { get; set; }
        public DateTime EventTimeStamp { get; set; }
        public string EventDetails
        {
            get
            {
                // The raw value stays stored, and only the getter translates it:
                // "DivaDiscReasonNoAnswer" reads back as "No Answer", and any other value comes
                // back unchanged.
                switch (m_eventDetails)
                {

                    case "DivaDiscReasonBusy":
                        return "Busy";

                    case "DivaDiscReasonNoAnswer":
                        return "No Answer";

                    default:
                        return m_eventDetails;
                }
            }
            set { m_eventDetails = value; }
        }
        public EDialActionResult DialActionResult { get; set; }
        private string m_eventDetails = "";

        public CallEventArgs(CallSession cr, string eventDetails)
        {
            CallSessionAttached = cr;
            // The time is taken when the object is constructed, not when the event is raised.
            EventTimeStamp = DateTime.UtcNow;
            EventDetails = eventDetails;
        }

        public CallEventArgs(CallSession cr) : this(cr, string.Empty){}
    }
}
