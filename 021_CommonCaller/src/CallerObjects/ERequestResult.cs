/*
 * Request outcome codes where Enqueued is zero; the last four names alias existing values.
 */
namespace CommonCaller.CallerObjects
{
    public enum ERequestResult
    {
        Enqueued = 0,
        SessionExpired,
        HostNotInCall,
        SessionMismatch,
        Pending = Enqueued, SUCCESS = Enqueued, InvalidSession = HostNotInCall, NOT_EXISTING_CHANNELS = HostNotInCall
    }
}
