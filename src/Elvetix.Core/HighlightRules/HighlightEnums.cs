/*
 * Declares the option sets for highlight rules (alignment, gradient style, value type and
 * comparison operator), plus a shorter comparison set in a second namespace.
 */
namespace Elvetix.Core.HighlightRules
{
    /// <summary>
    /// Default is the first member, so it is the zero value of an unset HAlign, VAlign or
    /// HighlightGradientStyle.
    /// </summary>
    public enum HAlign { Default, Left, Center, Right }

    public enum VAlign { Default, Top, Middle, Bottom }

    public enum HighlightGradientStyle { Default, None, Horizontal, Vertical }

    /// <summary>How a condition's value is compared: as text or as a whole number.</summary>
    public enum HighlightValueType { String, Int32 }

    /// <summary>
    /// None is the first member, so an unset operator reads as None.
    /// </summary>
    public enum ConditionComparisonOperator
    {
        None,
        Equals,
        NotEquals,
        GreaterThan,
        GreatherThanOrEquals,
        LessThan,
        LessThanOrEquals,
        StartsWith,
        NotStartsWith,
        Contains,
        NotContains,
        EndsWith,
        NotEndsWith,
        Like,
        NotLike,
        IsEmpty,
        NotIsEmpty
    }
}

namespace Elvetix.Core.HighlightRules2
{
    public enum ComparisonType { Equals, Contains, StartsWith, EndsWith }
}
