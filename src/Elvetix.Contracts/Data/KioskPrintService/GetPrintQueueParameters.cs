using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.KioskPrintService
{
    /// <summary>
    /// Which kiosk print queue entries to return. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class GetPrintQueueParameters
    {
    }
}
