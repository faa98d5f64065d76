/*
 * Dialogic version of CallHost: each host gets a DialogicCallerHandler as its call handler, and
 * every host is built with false for recording.
 */
namespace DialogicCaller
{
    using AbstractCaller;

    using CommonCaller;

    public class DialogicCallHost : CallHost
    {
        protected override ICallerHandler CreateCallHandler(ICallEventsDispatcher dispatcher)
        {
            var handler = new DialogicCallerHandler();
            handler.SetOwner(this);
            
            return handler;
        }

        public DialogicCallHost(int id, object inst, CallManager owner)
            : base(id, false, inst, owner)
        {
        }
    }
}
