/*
 * Defines a fault contract that carries one license fault reason, set through the constructor or
 * the property.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Security
{
    [DataContractAttribute(Namespace = "urn:brivobex:intra:faults")]
    public class ZenneRixLicenseException
    {
        public ZenneRixLicenseException() { }

        public ZenneRixLicenseException(IntraLicenseFaultReason licenseFaultReason)
        {
            LicenseFaultReason = licenseFaultReason;
        }

        [DataMember]
        public IntraLicenseFaultReason LicenseFaultReason { get; set; }
    }
}
