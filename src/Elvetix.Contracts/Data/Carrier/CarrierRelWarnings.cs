/*
 * Flag set of carrier relation warnings with one bit each, from 1 to 256, so a single int can hold
 * any mix. None (0) means no warning.
 */
using System;

namespace Elvetix.Contracts.Data.Carrier
{
    [Flags]
    public enum CarrierRelWarnings
    {
        None = 0,
        IdSizeNegOneIsPreferredAnySize = 1,
        TruncStartNullIsPreferredNoTrunc = 2,
        TruncEndNullIsPreferredNoTrunc = 4,
        TruncStartNegOneIsPreferredFullTrunc = 8,
        TruncEndNegOneIsPreferredFullTrunc = 16,
        ServiceStartNullPreferredForNoStart = 32,
        ServiceStartNullPreferredForNoStart2 = 64,
        ServiceValueNullPreferredForNoValue = 128,
        ServiceValueNullPreferredForNoValue2 = 256,
    }
}
