using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.License
{
    /// <summary>
    /// The server's licence as the management console shows it. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class ZenneRixLicenseInformation
    {
    }
}
