using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.License
{
    /// <summary>
    /// The licence state of one client application. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class AppLicenseState
    {
    }
}
