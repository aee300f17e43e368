using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Groups
{
    /// <summary>
    /// A user account of a profile, as the management console creates it. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class GroupUserRecord
    {
    }
}
