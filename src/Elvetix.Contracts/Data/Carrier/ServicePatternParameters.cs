/*
 * Defines an optional pattern that an ID must contain, either a value at a fixed 1-based position
 * or anywhere in the ID. It tests whether an ID matches and whether two patterns can accept the
 * same IDs. Start holds the mode: null means no check, -1 means anywhere, and a positive number is
 * the position. Setting Start to 0 turns the check off. A pattern can point to an owning
 * CarrierRelationship, whose IsAnyIdSize flag is read by conflict checking and by equality.
 * Equals, == and != route through ServicePatternEqualComparer, and IsSubset and HasOverlap supply
 * the string tests for anywhere patterns.
 */
using System;
using System.Collections.Generic;

namespace Elvetix.Contracts.Data.Carrier
{
    /// <summary>
    /// Encapsulates the parameters for the ServicePattern.
    /// </summary>
    public class ServicePatternParameters : IEqualityComparer<ServicePatternParameters>
    {
        /// <summary>
        /// The value used to indicate the pattern may be found at any location in the value.
        /// </summary>
        public static readonly int? SERVICESTART_ANYLOCATION = -1;
        /// <summary>
        /// The value used to indicate to perform no service pattern matching.
        /// </summary>
        public static readonly int? SERVICESTART_NOLOOKUP = null;

        #region Internal fields

        /// <summary>
        /// The field starts at the no-check value, and every constructor also calls SetNoCheck,
        /// which clears Value as well.
        /// </summary>
        internal int? _serviceStart = SERVICESTART_NOLOOKUP;
        internal string _serviceValue = null;
        internal CarrierRelationship _rel = null;

        #endregion

        #region Constructor(s)

        public ServicePatternParameters()
        {
            SetNoCheck();
        }

        /// <summary>
        /// Stores the owner whose IsAnyIdSize is read later by GetPatternConflicts and the equality
        /// comparer.
        /// </summary>
        public ServicePatternParameters(CarrierRelationship owner)
        {
            _rel = owner;
            SetNoCheck();
        }

        /// <summary>
        /// Copies the raw fields of the other pattern after this(owner) has reset to no-check, so
        /// the cleansing setters do not run again and the copy gets the new owner; a null source
        /// throws NullReferenceException.
        /// </summary>
        public ServicePatternParameters(CarrierRelationship owner, ServicePatternParameters servicePattern)
            : this(owner)
        {
            this._serviceStart = servicePattern._serviceStart;
            this._serviceValue = servicePattern._serviceValue;
        }

        #endregion

        #region Disable/Enable Toggle

        /// <summary>
        /// Sets the ServiceStart to the minimum value, indicating to search anywhere in the value for the pattern.
        /// </summary>
        public void SetAnyLocation()
        {
            // Only Start changes and Value is kept, so a fixed pattern moved to anywhere keeps
            // looking for the same text.
            this.Start = SERVICESTART_ANYLOCATION;
        }

        /// <summary>
        /// Removes the service start position, indicating to not perform any service pattern checks.
        /// </summary>
        public void SetNoCheck()
        {
            // Clearing Value as well means a later switch back to a required mode starts with no
            // leftover text.
            this.Start = SERVICESTART_NOLOOKUP;
            this.Value = null;
        }

        #endregion

        #region Properties

        /// <summary>
        /// Gets a boolean that indicates if the service pattern is required.
        /// </summary>
        public bool IsRequired
        {
            get
            {
                // Any non-null Start counts as required, including -1 for anywhere.
                return (this.Start != SERVICESTART_NOLOOKUP);
            }
        }

        /// <summary>
        /// Determines if a location is required by the service pattern.
        /// </summary>
        public bool IsAnyLocation
        {
            get
            {
                return this.Start == SERVICESTART_ANYLOCATION;
            }
        }

        /// <summary>
        /// The index of the value in the ID where the pattern is required.
        /// </summary>
        public int? Start
        {
            get
            {
                return _serviceStart;
            }
            set
            {
                // Through this setter Start can only become null, -1 or a positive 1-based
                // position, because lower values throw and 0 becomes null.
                _serviceStart = CleanseServiceStart(value);
            }
        }

        /// <summary>
        /// The value used to equal the ID in order to factor it as a valid mapping.
        /// </summary>
        public string Value
        {
            get
            {
                return _serviceValue;
            }
            set
            {
                // An empty string is stored as null, so ValueLength is 0 for both.
                _serviceValue = CleanseServiceValue(value);
            }
        }

        /// <summary>
        /// The end index of the value in the ID where the pattern ends.
        /// </summary>
        public int? End
        {
            get
            {
                // End is one past the last matched position: Start 3 with Value "XY" covers
                // positions 3 and 4 and gives End 5. Anywhere patterns report -1, and disabled
                // ones report null.
                if (IsAnyLocation)
                {
                    return SERVICESTART_ANYLOCATION;
                }
                if (!IsRequired)
                {
                    return SERVICESTART_NOLOOKUP;
                }
                return Start.Value + ValueLength;
            }
        }

        /// <summary>
        /// Gets the length of the value string.
        /// </summary>
        public int ValueLength
        {
            get
            {
                if (_serviceValue != null)
                {
                    return _serviceValue.Length;
                }
                return 0;
            }
        }

        #endregion

        #region Internal properties

        /// <summary>
        /// (Backing property) Gets and Sets the relationship for this service pattern.
        /// </summary>
        internal CarrierRelationship Relationship
        {
            get
            {
                return _rel;
            }
            set
            {
                _rel = value;
            }
        }
        #endregion

        #region Private methods

        private int? CleanseServiceStart(int? value)
        {
            if (value.HasValue)
            {
                // -2 or lower throws; -1 passes through as the anywhere marker.
                if (value < SERVICESTART_ANYLOCATION)
                {
                    throw new ArgumentOutOfRangeException("value", "The ServiceStart must have a length greater than or equal to " + SERVICESTART_ANYLOCATION.Value);
                }
                // 0 is not a valid 1-based position, so it is read as turning the check off.
                if (value == 0) { value = SERVICESTART_NOLOOKUP; }
            }
            return value;
        }

        private string CleanseServiceValue(string value)
        {
            if (value == string.Empty)
            {
                value = null;
            }
            return value;
        }
        #endregion

        #region Overrides

        public override string ToString()
        {
            if (!IsRequired)
            {
                return "Disabled";
            }
            else
            {
                // A fixed pattern prints e.g. "Start:  3, Value:  XY", and an anywhere pattern
                // prints "Start:  Anywhere, Value:  XY".
                string str = "Start:  ";
                if (IsAnyLocation)
                {
                    str += "Anywhere";
                }
                else
                {
                    str += Start.Value.ToString();
                }
                str += ", Value:  " + this.Value;
                return str;
            }
        }
        #endregion

        /// <summary>
        /// Returns true for any input, even null, when the check is disabled; otherwise a null or
        /// empty ID fails. Both modes compare ordinally, ignoring case.
        /// </summary>
        public bool DoesMatchPattern(string value)
        {
            if (!IsRequired)
            {
                return true;
            }

            if (string.IsNullOrEmpty(value))
            {
                return false;
            }
            if (IsAnyLocation)
            {
                // An occurrence at any index is enough.
                if (value.IndexOf(Value, StringComparison.OrdinalIgnoreCase) < 0)
                {
                    return false;
                }
            }
            else
            {
                // Start is 1-based. Start 3 with Value "XY" tests indices 2 and 3, so "abxyz"
                // matches, while "abx" fails the length check because 2 + 2 > 3.
                int index = Start.Value - 1;
                // Rejecting IDs too short for the window keeps Substring from throwing.
                if (index + ValueLength > value.Length)
                {
                    return false;
                }
                if (!string.Equals(value.Substring(index, ValueLength), Value, StringComparison.OrdinalIgnoreCase))
                {
                    return false;
                }
            }
            return true;
        }

        #region Pattern checks
        /// <summary>
        /// Both patterns must be required, or an ArgumentException is thrown. The result is
        /// IdenticalPatternMatch for patterns equal under the comparer and ServicePatternIsSubset
        /// when one pattern's text sits inside the other's at the same positions. It is
        /// ServicePatternsNotMutuallyExclusive when the ranges overlap in part and the shared
        /// characters agree, and None otherwise.
        /// </summary>
        public static CarrierRelConflictReason GetPatternConflicts(ServicePatternParameters x, ServicePatternParameters y)
        {
            if (!x.IsRequired || !y.IsRequired)
            {
                throw new ArgumentException("Cannot check pattern conflicts when at least one of the patterns is not required");
            }

            // This is the overloaded operator, so it compares with ServicePatternEqualComparer,
            // not by reference.
            if (x == y)
            {
                return CarrierRelConflictReason.IdenticalPatternMatch;
            }

            #region Check each pattern for validity

            // Two anywhere-patterns conflict only by containment or a shared edge, which is
            // reported as a subset; any other pairing of them is no conflict.
            if (x.IsAnyLocation && y.IsAnyLocation)
            {
                // "ABC" and "CDE" share "C" at an edge, so they are reported as a subset; "AB" and
                // "CD" give None.
                if (IsSubset(x.Value, y.Value) || HasOverlap(x.Value, y.Value))
                {
                    return CarrierRelConflictReason.ServicePatternIsSubset;
                }
                return CarrierRelConflictReason.None;
            }

            // When both relationships accept IDs of any size, only two anywhere-patterns can
            // conflict.
            if (y.Relationship.IsAnyIdSize && x.Relationship.IsAnyIdSize)
            {
                return CarrierRelConflictReason.None;
            }

            // These flags treat each range as [Start, End] with End one past the last character.
            // Touching ranges therefore set a flag: x at Start 6 with y ending at 6 sets bIsXInY
            // although no character is shared.
            bool bIsXInY = (x.Start.Value >= y.Start.Value && x.Start.Value <= y.End.Value);
            bool bIsXEndInY = (x.End.Value <= y.End.Value && x.End.Value >= y.Start.Value);
            bool bIsYInX = (y.Start.Value >= x.Start.Value && y.Start.Value <= x.End.Value);
            bool bIsYEndInX = (y.End.Value <= x.End.Value && y.End.Value >= x.Start.Value);

            if (bIsXInY && bIsXEndInY)
            {
                // For y at Start 2 "ABCD" (End 6) and x at Start 3 "BC" (End 5),
                // y.Value.Substring(1, 2) is "BC", so x is a subset; with x as "BX" the result is
                // None.
                if (y.Value.Substring(
                           x.Start.Value - y.Start.Value
                           , x.ValueLength).Equals(x.Value, StringComparison.OrdinalIgnoreCase))
                {
                    return CarrierRelConflictReason.ServicePatternIsSubset;
                }
                else
                {
                    return CarrierRelConflictReason.None;
                }
            }
            else if (bIsYInX && bIsYEndInX)
            {
                // This mirrors the case above with the roles of x and y swapped.
                if (x.Value.Substring(
                            y.Start.Value - x.Start.Value
                            , y.ValueLength).Equals(y.Value, StringComparison.OrdinalIgnoreCase))
                {
                    return CarrierRelConflictReason.ServicePatternIsSubset;
                }
                else
                {
                    return CarrierRelConflictReason.None;
                }
            }
            else if (bIsXInY)
            {
                // For y at Start 2 "ABCD" (End 6) and x at Start 5 "DXY" (End 8), length is 1 and
                // x's first character "D" is y's last, so one ID can match both. When x starts
                // exactly at y.End, length is 0 and the guard returns None.
                int length = y.End.Value - x.Start.Value;
                string tail = x.Value.Substring(
                                        0, length);

                if (length > 0 && y.Value.EndsWith(tail, StringComparison.OrdinalIgnoreCase))
                {
                    return CarrierRelConflictReason.ServicePatternsNotMutuallyExclusive;
                }
                else
                {
                    return CarrierRelConflictReason.None;
                }
            }
            else if (bIsXEndInY)
            {
                // For x at Start 1 "ZAB" (End 4) and y at Start 2 "ABCD", head_length is 2 and x's
                // last two characters "AB" begin y, so the patterns are not mutually exclusive.
                // When x ends exactly at y.Start, head_length is 0 and the result is None.
                int head_length = x.End.Value - y.Start.Value;

                var tail = x.Value.Substring(x.ValueLength - head_length, head_length);
                if (head_length > 0 && y.Value.StartsWith(tail, StringComparison.OrdinalIgnoreCase))
                {
                    return CarrierRelConflictReason.ServicePatternsNotMutuallyExclusive;
                }
                else
                {
                    return CarrierRelConflictReason.None;
                }
            }



            #endregion
            // Reached when no flag combination above applies, such as ranges that neither overlap
            // nor touch.
            return CarrierRelConflictReason.None;
        }

        /// <summary>
        /// Determines if one string contains the other, ignoring case.
        /// </summary>
        /// <returns>Return true if the larger string contains the subset string</returns>
        public static bool IsSubset(string s1, string s2)
        {
            // The longer string is searched for the shorter, and on equal length s1 counts as the
            // larger. So equal strings, ignoring case, count as a subset, and an empty string is
            // contained in any string.
            string larger, smaller;
            if (s1.Length >= s2.Length)
            {
                larger = s1;
                smaller = s2;
            }
            else
            {
                larger = s2;
                smaller = s1;
            }
            if (larger.IndexOf(smaller, StringComparison.OrdinalIgnoreCase) > -1)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Returns true when one string contains the other, or when an end of the shorter string
        /// matches the opposite end of the longer, ignoring case.
        /// </summary>
        public static bool HasOverlap(string s1, string s2)
        {
            string larger, smaller;
            if (s1.Length >= s2.Length)
            {
                larger = s1;
                smaller = s2;
            }
            else
            {
                larger = s2;
                smaller = s1;
            }
            if (larger.IndexOf(smaller, StringComparison.OrdinalIgnoreCase) > -1)
            {
                return true;
            }
            // With larger "ABC" and smaller "CDE", k = 1 takes the tail "E" and the head "C";
            // "ABC" ends with "C", so the method returns true. k grows up to the full length of
            // the shorter string.
            for (int i = 0; i < smaller.Length; i++)
            {
                int k = i + 1;
                string substring_tail = smaller.Substring(smaller.Length - k, k);
                string substring_head = smaller.Substring(0, k);
                if (larger.StartsWith(substring_tail, StringComparison.OrdinalIgnoreCase))
                {
                    return true;
                }
                if (larger.EndsWith(substring_head, StringComparison.OrdinalIgnoreCase))
                {
                    return true;
                }
            }
            return false;

        }
        #endregion

        #region Equality

        public override bool Equals(object obj)
        {
            // Non-pattern objects and null give false; otherwise the call goes to the two-argument
            // Equals, which uses a new ServicePatternEqualComparer.
            return (obj is ServicePatternParameters) && Equals(this, (ServicePatternParameters)obj);
        }

        public static bool operator ==(ServicePatternParameters x, ServicePatternParameters y)
        {
            // Null on the left equals only null on the right; a null on the right alone is handled
            // by the comparer.
            if (object.ReferenceEquals(x, null))
            {
                return object.ReferenceEquals(y, null);
            }
            return x.Equals(x, y);
        }

        public static bool operator !=(ServicePatternParameters x, ServicePatternParameters y)
        {
            return !(x == y);
        }

        public override int GetHashCode()
        {
            // The hash combines Start, End, the mode flags and the value length, but not the text
            // itself, so values that differ only in case hash alike, in line with the
            // case-insensitive comparison.
            return (new
            {
                start = this.Start,
                end = this.End,
                any = IsAnyLocation,
                isrequired = IsRequired,
                length = ValueLength
            }).GetHashCode();
        }

        public bool Equals(ServicePatternParameters x, ServicePatternParameters y)
        {
            // The instance it is called on plays no part; only x and y are compared.
            return (new ServicePatternEqualComparer()).Equals(x, y);
        }

        public int GetHashCode(ServicePatternParameters obj)
        {
            return base.GetHashCode();
        }

        #endregion


    }

    public class ServicePatternEqualComparer : IEqualityComparer<ServicePatternParameters>
    {
        public bool Equals(ServicePatternParameters x, ServicePatternParameters y)
        {
            // The checks run in this order: nulls, then two disabled patterns are equal whatever
            // their Value, then both must agree on being required.
            if (object.ReferenceEquals(x, null) && object.ReferenceEquals(y, null)) { return true; }
            if (object.ReferenceEquals(x, null) || object.ReferenceEquals(y, null)) { return false; }
            if (!x.IsRequired && !y.IsRequired) { return true; }
            if (x.IsRequired != y.IsRequired) { return false; }
            if (x.IsAnyLocation && y.IsAnyLocation)
            {
                // Two anywhere patterns are equal when their text matches, ignoring case; their
                // owners are not compared.
                if (string.Equals(x.Value, y.Value, StringComparison.OrdinalIgnoreCase))
                {
                    return true;
                }
            }
            else
            {
                // For fixed positions, Start, the owners' IsAnyIdSize and the text must all match.
                // A fixed pattern and an anywhere pattern also reach this branch and differ,
                // because their Start values differ (-1 versus a position).
                if (x.Start == y.Start
                    && x.Relationship.IsAnyIdSize == y.Relationship.IsAnyIdSize
                    && string.Equals(x.Value, y.Value, StringComparison.OrdinalIgnoreCase))
                {
                    return true;
                }
            }
            return false;
        }

        public int GetHashCode(ServicePatternParameters obj)
        {
            // Delegates to the instance GetHashCode override, which hashes Start, End, the flags
            // and the value length.
            return obj.GetHashCode();
        }
    }
}
