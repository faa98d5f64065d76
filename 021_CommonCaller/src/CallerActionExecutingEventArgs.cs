/*
 * Carries the CallerAction that is about to be executed to event subscribers, stamped with the UTC
 * time at which these arguments were created.
 */
using CommonCaller.CallerObjects;
using System;

namespace CommonCaller
{
    public class CallerActionExecutingEventArgs : EventArgs
    {
        public  CallerAction CallerActionAttached 
        {
            get;
            set;
        }

        public DateTime ExecutingTime
        {
            get;
            private set;
        }

        public CallerActionExecutingEventArgs(CallerAction action)
        {
            this.CallerActionAttached = action;
            ExecutingTime = DateTime.UtcNow;
        }
    }
}
