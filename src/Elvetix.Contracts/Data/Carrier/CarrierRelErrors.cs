/*
 * Flag set of carrier relation errors. Each member is its own bit, so several combine with OR: for
 * example, 1 | 4 = 5 holds TruncStartNotSpecified and TruncStartGreaterThanTruncEnd. None is zero.
 */
using System;

namespace Elvetix.Contracts.Data.Carrier
{
    [Flags]
    public enum CarrierRelErrors
    {
        None = 0,
        TruncStartNotSpecified = 1,
        TruncEndNotSpecified = 2,
        TruncStartGreaterThanTruncEnd = 4,
        ServiceStartNoLookupButValueIsSpecified = 8,
        ServiceStart2NoLookupButValueIsSpecified = 16,
        ServiceStartSpecifiedButValueNotSpecified = 32,
        ServiceStart2SpecifiedButValueNotSpecified = 64,
        Service2SpecifiedButNotService1 = 128,
        ServiceStartGreaterThanIdSize = 256,
        ServiceStart2GreaterThanIdSize = 512,
    }
}
