using System;
using Elvetix.Core;

namespace Elvetix.Contracts.Data.Carrier
{
    /// <summary>
    /// Provides access to the configuration parameters of truncation for a carrier mapping assignment.
    /// Unless disabled, property Start and End should contain a value greater than or equal to 1.
    /// </summary>
    public class TruncationParameters
    {
        /// <summary>
        /// Truncation will not occur if start or end are read as having this value.
        /// </summary>
        public static readonly int? TRUNCATION_NONE = null;
        /// <summary>
        /// To indicate the ID should be truncated to nothing or at least the location where the string is truncated. 
        /// </summary>
        public static readonly int? TRUNCATION_ALL = -1;

        #region Internal fields
        /// <summary>
        /// Start and End are 1-based inclusive positions. Null disables truncation, -1 means
        /// truncate all, and setting 0 stores null.
        /// </summary>
        internal int? _truncationStart = TruncationParameters.TRUNCATION_NONE;
        internal int? _truncationEnd = TruncationParameters.TRUNCATION_NONE;
        internal TruncationType _truncationType = TruncationType.Keep;
        internal CarrierRelationship _rel = null;
        #endregion

        #region Constructor(s)

        public TruncationParameters()
        {
            this.SetDisabled();
        }

        /// <summary>
        /// The owner is required because IsTruncateAll and TruncateValue read the relationship's ID
        /// size.
        /// </summary>
        public TruncationParameters(CarrierRelationship owner)
        {
            if (owner == null)
            {
                throw new ArgumentNullException("owner");
            }
            _rel = owner;
            this.SetDisabled();
        }

        /// <summary>
        /// Copies the fields directly, bypassing CleanseTruncationIndex.
        /// </summary>
        public TruncationParameters(CarrierRelationship owner, TruncationParameters truncParams)
            : this(owner)
        {
            this._truncationStart = truncParams._truncationStart;
            this._truncationEnd = truncParams._truncationEnd;
            this._truncationType = truncParams._truncationType;
        }

        #endregion

        #region Properties

        /// <summary>
        /// Gets and sets the start index of truncation.
        /// </summary>
        public int? Start
        {
            get
            {
                return _truncationStart;
            }
            set
            {
                _truncationStart = CleanseTruncationIndex(value);
            }
        }

        /// <summary>
        /// Gets and sets the End index of truncation.
        /// </summary>
        public int? End
        {
            get
            {
                return _truncationEnd;
            }
            set
            {
                _truncationEnd = CleanseTruncationIndex(value);
            }
        }

        /// <summary>
        /// Gets and Sets the kind of truncation to undergo.
        /// </summary>
        public TruncationType Type
        {
            get
            {
                return _truncationType;
            }
            set
            {
                _truncationType = value;
            }
        }

        /// <summary>
        /// Returns an integer indicating the length of characters kept after truncation.
        /// Returns null if truncation is disabled or the range is invalid.
        /// </summary>
        public int? KeepLength
        {
            get
            {
                if (!IsEnabled)
                { return TRUNCATION_NONE; }
                else
                {
                    if (IsTruncateAll)
                    {
                        return 0;
                    }
                    else if (IsValidTruncation)
                    {
                        // The range is inclusive: Start 3 and End 5 keep 3 characters.
                        return End.Value - Start.Value + 1;
                    }
                    else //invalid range!
                    {
                        return TRUNCATION_NONE;
                    }
                }
            }
        }

        #endregion

        #region Convenience methods

        /// <summary>
        /// Passing 0 for either bound stores null, which disables truncation.
        /// </summary>
        public void SetKeepRange(int start, int end)
        {
            Start = start;
            End = end;
        }
        #endregion

        #region Truncation state methods

        /// <summary>
        /// Determines if the start and end truncation values represent a valid truncation range. Returns true if truncation is disabled.
        /// </summary>
        public bool IsValidTruncation
        {
            get
            {
                if (!IsEnabled)
                {
                    return true;
                }
                if (IsTruncateAll)
                {
                    return true;
                }
                if (Start.HasValue && End.HasValue)
                {
                    if (Start.Value > End.Value)
                    {
                        return false;
                    }
                    return true;
                }
                return false;
            }
        }

        /// <summary>
        /// Determines if the Type and the indices indicate the truncation should remove everything.
        /// </summary>
        public bool IsTruncateAll
        {
            get
            {
                // Relies on short-circuiting. IsEnabled guarantees Start has a value, and the
                // relationship is read only when the earlier tests fail. A fixed ID size of 10
                // with Start 11 truncates to nothing.
                return IsEnabled
                    && (Type == TruncationType.TruncateAll
                            || Start.Value == TruncationParameters.TRUNCATION_ALL
                            || !_rel.IsAnyIdSize && Start.Value > _rel.IdSize);
            }
        }
        #endregion

        /// <summary>
        /// Sets the Start, End, and Type parameters to truncate to nothing
        /// </summary>
        public void SetTruncateAll()
        {
            // All three are set so that IsEnabled stays true, and -1 passes cleansing unchanged.
            Start = TruncationParameters.TRUNCATION_ALL;
            End = TruncationParameters.TRUNCATION_ALL;
            Type = TruncationType.TruncateAll;
        }

        #region Private methods

        private int? CleanseTruncationIndex(int? value)
        {
            if (value.HasValue)
            {
                if (value.Value < -1)
                {
                    throw new ArgumentOutOfRangeException("value", "The Truncation Start cannot be less than -1.");
                }
                else if (value.Value == 0)
                {
                    value = TRUNCATION_NONE;
                }
            }
            return value;
        }

        #endregion

        #region Methods

        /// <summary>
        /// Sets all truncation parameters to represent the truncation of this carrier relationship to be disabled. No truncation will now occur.
        /// </summary>
        public void SetDisabled()
        {
            Start = TRUNCATION_NONE;
            End = TRUNCATION_NONE;
            Type = TruncationType.None;
        }

        /// <summary>
        /// Determines if the truncation will occur.
        /// </summary>
        public bool IsEnabled
        {
            get
            {
                // A -1 bound counts as having a value, so truncate-all stays enabled.
                return this.Start.HasValue && this.End.HasValue && this.Type != TruncationType.None;
            }
        }
        #endregion

        #region Internal properties

        /// <summary>
        /// (Backing property) Gets and Sets the relationship for these truncation parameters.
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

        #region Methods

        /// <summary>
        /// Returns the value after truncation.
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public string TruncateValue(string value)
        {
            // When truncation is disabled, the value is returned untrimmed. Null and empty input
            // also pass through as is.
            if (!IsEnabled)
            {
                return value;
            }
            else if (string.IsNullOrEmpty(value))
            {
                return value;
            }

            // Positions apply to the trimmed value.
            value = value.Trim();

            if (IsTruncateAll)
            {
                return string.Empty;
            }

            if (!IsValidTruncation)
            {
                return value;
            }

            // With 1-based inclusive bounds, Start 3 and End 5 give index 2 and length 3.
            int length = End.Value - Start.Value + 1;
            int index = Start.Value - 1;

            // A trimmed ID may be shorter than Start, and such an ID becomes empty instead of
            // throwing.
            if (index >= value.Length)
            {
                return string.Empty;
            }

            string ret = null;
            switch (Type)
            {
                // Keep returns the range: "ABCDEFG" with 3..5 gives "CDE". A range running past
                // the end keeps everything from Start.
                case TruncationType.Keep:
                    if (index + length > value.Length)
                    {
                        ret = value.Substring(index);
                    }
                    else
                    {
                        ret = value.Substring(index, length);
                    }
                    break;
                // Cut removes the range: "ABCDEFG" with 3..5 gives "AB" + "FG" = "ABFG".
                case TruncationType.Cut:
                    string head = "";
                    string tail = "";

                    if (index > 0)
                    {
                        head = value.Substring(0, index);
                    }
                    if ((index + length) <= value.Length)
                    {
                        tail = value.Substring(index + length);
                    }
                    ret = head + tail;
                    break;
            }
            return ret;
        }

        #endregion
    }
}
