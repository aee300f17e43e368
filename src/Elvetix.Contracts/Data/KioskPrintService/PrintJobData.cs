using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.KioskPrintService
{
    /// <summary>
    /// The items a kiosk print agent is to print. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class PrintJobData
    {
    }
}
