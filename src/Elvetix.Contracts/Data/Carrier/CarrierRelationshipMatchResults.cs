/*
 * Holds the result of CarrierRelationship.IsMatch: whether the value matched, the value that was
 * tested, and that value after the relationship's truncation. The constructor is internal, so only
 * code in this assembly creates results, and callers can only read them.
 */
namespace Elvetix.Contracts.Data.Carrier {
    public class CarrierRelationshipMatchResults {

        #region Member Variables

        /// <summary>
        /// When IsMatch gets past its validity and empty checks, this holds the trimmed input.
        /// Otherwise it holds the value exactly as it was passed.
        /// </summary>
        internal bool _bSuccess;
        internal string _originalValue;
        /// <summary>
        /// Equals _originalValue when the match fails, because IsMatch only truncates after a
        /// successful match.
        /// </summary>
        internal string _truncatedValue;
        #endregion Member Variables

        //##################################################################
        //################################################################## <summary>
        //##################################################################
        #region Constructors


        /// <summary>
        /// Constructs a new instance of the CarrierRelationshipMatchResults class.
        /// </summary>
        internal CarrierRelationshipMatchResults(bool bSuccess, string originalValue, string truncatedValue) {
            _bSuccess = bSuccess;
            _originalValue = originalValue;
            _truncatedValue = truncatedValue;
        }

        #endregion Constructors

        //##################################################################
        //################################################################## <summary>
        //##################################################################
        #region Public Properties

        public bool Success {
            get {
                return _bSuccess;
            }
        }

        public string OriginalValue {
            get {
                return _originalValue;
            }
        }

        public string TruncatedValue {
            get {
                return _truncatedValue;
            }
        }
        #endregion Public Properties

    }
}
