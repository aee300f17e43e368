using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Notifications
{
    /// <summary>
    /// A notification set up for a recipient. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class RecipientNotification
    {
    }
}
