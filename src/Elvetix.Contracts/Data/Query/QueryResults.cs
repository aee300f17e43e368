using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Query
{
    /// <summary>
    /// The result of a query run from the management console. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class QueryResults
    {
    }
}
