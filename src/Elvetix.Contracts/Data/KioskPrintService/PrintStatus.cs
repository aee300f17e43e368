/*
 * Kiosk print results. Negative values mean failure or cancellation, zero means not sent, and one
 * means success.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.KioskPrintService
{
    [DataContract]
    public enum PrintStatus
    {
        [EnumMember]
        Cancelled = -99,
        [EnumMember]
        ErrorPrintingLabel = -2,
        [EnumMember]
        ErrorBuildingLabel = -1,
        [EnumMember]
        NotSent = 0,
        [EnumMember]
        Success = 1,
    }
}
