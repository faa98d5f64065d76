/*
 * Picks the admin alert to send: Down after missed status checks, Up on recovery.
 */
namespace CallerService
{
    public enum EAlertType
    {
        Down,
        Up
    }
}
