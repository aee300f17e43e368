/*
 * Message delivery states, numbered implicitly, with Unspecified as the zero default.
 */
namespace Elvetix.Contracts.Data.Notifications
{
    public enum ServiceMessageStatus
    {
        Unspecified,
        Queued,
        Sending,
        Sent,
        Receiving,
        Received,
        Delivered,
        Undelivered,
        Failed,
    }

}
