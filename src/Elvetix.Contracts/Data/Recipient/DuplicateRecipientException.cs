using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Recipient
{
    /// <summary>
    /// This exception is thrown as a message fault when attempting to change recipient field values in such a way that creates a duplicate recipient barcode
    /// </summary>
    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public class DuplicateRecipientException
    {
        /// <summary>
        /// Not derived from Exception. It carries no members, so its type alone identifies the
        /// fault.
        /// </summary>
        public DuplicateRecipientException() {}
    }
}
