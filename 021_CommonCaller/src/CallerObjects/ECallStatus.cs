namespace CommonCaller.CallerObjects
{
    /// <summary>
    /// Uninitialized is the default and is what a new session starts in.
    /// </summary>
    public enum ECallStatus
    {
        Uninitialized,
        Connecting,
        Connected,
        ErrorConnecting,
        Disconnecting,
        Disconnected,

    }
}
