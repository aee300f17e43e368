using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Clients
{
    /// <summary>
    /// What the management console sends to add a client. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class AddClientArgs
    {
    }
}
