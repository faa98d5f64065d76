/*
 * Possible outcomes of a dial attempt; the trailing names are aliases that map other result codes
 * onto the twelve base values.
 */
namespace CommonCaller.CallerObjects
{
    /// <summary>
    /// Caller dial action possible results.
    /// </summary>
    public enum EDialActionResult
    {
        Unknown,

        Connecting,

        NoRingBack,

        TimedOut,

        Busy,

        Connected,

        CableError,

        InvalidNumber,

        NoAnswer,

        NoDataChannel,

        UnknownNumber,

        Disconnected,

        /// <summary>
        /// Several codes collapse into one value, for example USER_REJECTED and USER_BUSY both
        /// equal Busy, so they cannot be told apart after assignment.
        /// </summary>
        ANSWERED = Connected, USER_REJECTED = Busy, USER_BUSY = Busy, NETWORK_CONGESTED = NoDataChannel,
        PROVIDER_FAILURE = NoRingBack, PROVIDER_DISCONNECTED = Disconnected, LINE_DISCONNECTED = CableError,
        TRANSMISSION_ERROR = CableError, OTHER = Unknown, IDC_DAR_NONE = Unknown, IDC_DAR_BUSY = Busy,
        IDC_DAR_NOANSWER = NoAnswer, IDC_DAR_SUCCESSFULLYDISCONNECTED = Disconnected
    }
}
