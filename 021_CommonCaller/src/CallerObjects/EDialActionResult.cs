namespace CommonCaller.CallerObjects
{
    /// <summary>
    /// Caller dial action possible results.
    /// </summary>
    public enum EDialActionResult
    {
        /// <summary>
        /// Unknown is the default value when no result was set.
        /// </summary>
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

        Disconnected
    }
}
