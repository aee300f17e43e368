namespace Elvetix.Contracts.Data.Notifications
{
    // Not tagged because this isn't externally exposed by webservices so far.
    public enum NotificationType
    {
        /// <summary>
        /// Zero means no notification channel.
        /// </summary>
        None,
        Email,
        Sms,
    }
}
