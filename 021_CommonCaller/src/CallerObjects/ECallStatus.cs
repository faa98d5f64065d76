/*
 * Call lifecycle states, ordered from Uninitialized through Disconnected.
 */
namespace CommonCaller.CallerObjects
{
    public enum ECallStatus
    {
        Uninitialized,
        Connecting,
        Connected,
        ErrorConnecting,
        Disconnecting,
        Disconnected,
        /// <summary>
        /// Aliases reuse existing values, so they compare equal and ToString may print either name.
        /// </summary>
        InTask = Connected, Failed = ErrorConnecting, Aborted = Disconnecting, Finished = Disconnected,
        CALL_DISCONNETED = Finished, IDC_CS_CALLDISCONNECTED = Finished, IDC_CS_CALLABANDONED = Aborted,

    }
}
