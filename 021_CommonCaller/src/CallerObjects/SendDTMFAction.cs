/*
 * Sends keypad digits on a call under a timeout. The DigitsToSend setter strips everything but
 * 0-9, * and #. Visiting starts the timer and runs the executor, and once it returns, raises
 * ActionCompleted. The completion and timeout results both carry the cleaned digits and this
 * action's GUID, so only the event that fired tells them apart.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Timers;

namespace CommonCaller.CallerObjects
{
    [DataContract]
    public class SendDTMFAction : CallerAction
    {
        #region Events

        public override event EventHandler<CallerActionResultEventArgs> ActionCompleted;
        public override event EventHandler<CallerActionResultEventArgs> ActionTimedout;

        #endregion

        #region Properties

        [DataMember]
        private string m_DigitsToSend;
        [DataMember]
        public string DigitsToSend
        {
            get { return m_DigitsToSend; }
            set
            {
                // Drops every character outside 0-9, * and #: for "1-2-3#" the dashes at 1 and 3
                // are removed, 3 first, leaving "123#". Null or empty values are stored as given.
                string value2 = value;
                if (!string.IsNullOrEmpty(value))
                {
                    char[] array = value.ToCharArray();
                    List<int> list = new List<int>();
                    for (int i = 0; i < array.Length; i++)
                    {
                        if ("0123456789*#".IndexOf(array[i]) < 0)
                            list.Add(i);
                    }

                    //Delete from back to front so that indices are not changed.
                    list.Reverse();
                    foreach (int index in list)
                        value2 = value2.Remove(index, 1);
                }
                m_DigitsToSend = value2;
            }
        }

        #endregion

        #region Constructor
        
        public SendDTMFAction(CallSession session, string digitsToSend, TimeSpan timeout)
        {
            AttachedCallSession = session;
            DigitsToSend = digitsToSend;
            ActionTimeOut = timeout;
        }

        #endregion

        #region Methods

        #region TimerMethods

        protected override void ActionTimeoutTimer_Elapsed(object sender, ElapsedEventArgs e)
        {
            if (ActionTimedout != null)
            {
                // The timeout result reports the requested digits, the same value a normal
                // completion reports.
                SendDTMFActionResult result = new SendDTMFActionResult(AttachedCallSession, DigitsToSend);
                result.ActionGuid = ActionGuid;
                ActionTimedout(this, new CallerActionResultEventArgs(result));
            }
        }

        #endregion

        public override void visit(ICallerActionsExecuter executor)
        {
            RegisterAndStartTimeoutTimer();
            executor.ExecuteAction(this);
          
            // Raised as soon as ExecuteAction returns, with no SDK event awaited.
            if (ActionCompleted != null)
            {
                
                SendDTMFActionResult result = new SendDTMFActionResult(AttachedCallSession, DigitsToSend);
                result.ActionGuid = ActionGuid;
                ActionCompleted(this, new CallerActionResultEventArgs(result));
            }
        }

        #endregion
    }
}
