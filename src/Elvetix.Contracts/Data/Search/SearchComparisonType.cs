/*
 * Names the comparison a search criterion applies. Values run in order from None at 0, so Equals
 * is 1 and NotIsEmpty is 16. The unmarked names at the end are aliases that share a value with a
 * marked member, so either spelling gives the same number.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Search
{
    public enum SearchComparisonType
    {
        [EnumMember]
        None = 0,

        [EnumMember]
        Equals,

        [EnumMember]
        NotEquals,

        [EnumMember]
        GreaterThan,

        [EnumMember]
        GreatherThanOrEquals,

        [EnumMember]
        LessThan,

        [EnumMember]
        LessThanOrEquals,

        [EnumMember]
        Contains,

        [EnumMember]
        NotContains,

        [EnumMember]
        StartsWith,

        [EnumMember]
        NotStartsWith,

        [EnumMember]
        EndsWith,

        [EnumMember]
        NotEndsWith,
        
        [EnumMember]
        Like,

        [EnumMember]
        NotLike,

        [EnumMember]
        IsEmpty,

        [EnumMember]
        NotIsEmpty,

        /// <summary>
        /// NotNull takes NotIsEmpty's value, 16, rather than a new number.
        /// </summary>
        [EnumMember]
        NotNull = NotIsEmpty,


        /// <summary>
        /// Each alias equals its target, so GreaterThanOrEqual and GreaterThanOrEqualTo both
        /// compare equal to GreatherThanOrEquals at 4, and IsNull equals IsEmpty at 15.
        /// </summary>
        Equal = Equals,
        EqualTo = Equals,
        NotEqual = NotEquals,
        NotEqualTo = NotEquals,
        GreaterThanOrEqual = GreatherThanOrEquals,
        GreaterThanOrEqualTo = GreatherThanOrEquals,
        LessThanOrEqual = LessThanOrEquals,
        LessThanOrEqualTo = LessThanOrEquals,
        DoesNotContain = NotContains,
        DoesNotStartWith = NotStartsWith,
        DoesNotEndWith = NotEndsWith,
        IsNotEmpty = NotIsEmpty,
        IsNull = IsEmpty,
    } // enum SearchComparisonType
} // namespace Intra.Contracts.Data.Search
