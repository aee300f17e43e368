using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Profile
{
    /// <summary>
    /// What the management console needs before it creates a profile. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class BeforeAddNewProfileData
    {
    }
}
