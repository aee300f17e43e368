using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.KioskPrintService
{
    /// <summary>
    /// Kiosk print job logs. Passed through by the management services; no client part reads its contents.
    /// </summary>
    [DataContract]
    public class GetJobLogReturnData
    {
    }
}
