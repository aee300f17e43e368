using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.KioskPrintService
{
    /// <summary>
    /// What a kiosk print agent reports about one queue entry. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class KioskPrintQueueUpdate
    {
    }
}
