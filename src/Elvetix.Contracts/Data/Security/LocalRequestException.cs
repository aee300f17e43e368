/*
 * Defines a fault contract with no data members, so only its type tells the receiver which fault
 * occurred.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Security
{
    [DataContractAttribute(Namespace = "urn:brivobex:intra:faults")]
    public class LocalRequestException
    {
        public LocalRequestException() { }
    }
}
