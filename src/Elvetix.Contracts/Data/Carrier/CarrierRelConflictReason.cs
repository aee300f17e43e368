/*
 * Reason codes for a carrier relation conflict, with None as the zero default.
 */
namespace Elvetix.Contracts.Data.Carrier
{
    public enum CarrierRelConflictReason
    {
        None,
        ServicePatternsNotMutuallyExclusive,
        ServicePatternIsSubset,
        IdenticalPatternMatch,
        IdenticalSize,
    }
}
