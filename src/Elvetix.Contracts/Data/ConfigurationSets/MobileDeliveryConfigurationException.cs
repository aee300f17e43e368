using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.ConfigurationSets
{
    /// <summary>
    /// Fault contract: a mobile delivery configuration set was refused. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public class MobileDeliveryConfigurationException
    {
    }
}
