namespace CommonCaller.CallerObjects
{
    /// <summary>
    /// Caller action statuses.
    /// </summary>
    public enum EActionStatus
    {
        /// <summary>
        /// Default value of the enum, so an unset status reads as Uninitialized.
        /// </summary>
        Uninitialized,

        Queued,

        InProgress,

        Terminated,
    }
}
