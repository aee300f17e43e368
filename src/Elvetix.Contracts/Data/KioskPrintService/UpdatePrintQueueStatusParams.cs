using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.KioskPrintService
{
    /// <summary>
    /// A status change of kiosk print queue entries. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class UpdatePrintQueueStatusParams
    {
    }
}
