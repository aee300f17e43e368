using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Email
{
    /// <summary>
    /// One entry of the e-mail log. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class EmailLogRecord
    {
    }
}
