using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Clients
{
    /// <summary>
    /// A client that asked to connect and is not yet authorized (management console list). Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class UnauthorizedClient
    {
    }
}
