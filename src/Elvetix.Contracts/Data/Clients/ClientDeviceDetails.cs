using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Clients
{
    /// <summary>
    /// The details the server keeps about one client device. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class ClientDeviceDetails
    {
    }
}
