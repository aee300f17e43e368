using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Email
{
    /// <summary>
    /// The e-mail timer settings of one profile. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class EmailTimerProfileSettings
    {
    }
}
