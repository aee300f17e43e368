using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Groups
{
    /// <summary>
    /// Fault contract: the password breaks the profile's password policy. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public class PasswordRequirementsNotMetException
    {
    }
}
