using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Groups
{
    /// <summary>
    /// Fault contract: the user name is taken. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public class DuplicateUserException
    {
    }
}
