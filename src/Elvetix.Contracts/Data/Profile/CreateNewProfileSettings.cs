using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Profile
{
    /// <summary>
    /// The settings of a profile to create. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class CreateNewProfileSettings
    {
    }
}
