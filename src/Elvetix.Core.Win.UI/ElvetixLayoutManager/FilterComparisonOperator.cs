/*
 * Operators run from Equals = 0 to Custom = 16 in declaration order, so inserting a member shifts
 * every later value.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public enum FilterComparisonOperator
    {
        Equals,
        NotEquals,
        LessThan,
        LessThanOrEqualTo,
        GreaterThan,
        GreaterThanOrEqualTo,
        Like,
        Match,
        NotLike,
        DoesNotMatch,
        StartsWith,
        DoesNotStartWith,
        EndsWith,
        DoesNotEndWith,
        Contains,
        DoesNotContain,
        Custom,
    }
}
