/*
 * Carries the CallSession of a dropped call to event subscribers; the session can also be replaced
 * after construction.
 */
using CommonCaller.CallerObjects;
using System;

namespace CommonCaller
{
    public class CallerCallDroppedEventArgs : EventArgs
    {
        public CallSession CallSessionAttached
        {
            get;
            set;
        }

        public CallerCallDroppedEventArgs(CallSession session) : base()
        {
            CallSessionAttached = session;
        }
    }
}
