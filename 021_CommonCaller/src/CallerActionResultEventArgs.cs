/*
 * Wraps a CallerActionResult so that an action's outcome can be passed to subscribers of the
 * ActionCompleted and ActionTimedout events.
 */
using CommonCaller.CallerObjects;
using System;

namespace CommonCaller
{
    public class CallerActionResultEventArgs : EventArgs
    {
        public CallerActionResult CallerActionResultAttached
        {
            get;
            set;
        }

        public CallerActionResultEventArgs(CallerActionResult result)
            : base()
        {
            CallerActionResultAttached = result;
        }
    }
}
