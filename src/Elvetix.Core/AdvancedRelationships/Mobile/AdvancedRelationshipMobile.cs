/*
 * A mobile relationship decides whether scanned or read input applies to it and pulls named values
 * out of that input. IsMatch rejects input on reader type, input field or screen, builds the test
 * value, records it in _testValue, clears cached tokens and runs MatchPattern. GetSourceTokens
 * applies ParsePattern to whatever TestValue holds when it is called. The remaining classes are
 * plain holders for relationship records, output mappings, matches and results.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace Elvetix.Core.AdvancedRelationships.Mobile
{
    public class AdvancedRelationshipMobile : AdvancedRelationship
    {
        private string _trackLayout = null;
        private string _matchPattern = null;
        private RegexOptions _matchOptions = RegexOptions.None;
        private string _parsePattern = null;
        private RegexOptions _parseOptions = RegexOptions.None;
        private ReaderSourceType _readerSourceType;
        private AdvRelsMobileSourceFields _inputFieldContext;
        private AdvRelsMobileScreenContexts _screenContext;
        /// <summary>
        /// Token dictionary handed out by GetSourceTokens; set to null when ParsePattern changes
        /// and on each IsMatch call that passes the filters.
        /// </summary>
        private Dictionary<string, string> _hshSourceTokens = null;

        #region C.Tors
        public AdvancedRelationshipMobile()
        {
            
        }

        public AdvancedRelationshipMobile(int relationID) : this()
        {
            this._relationID = relationID;
        }
        #endregion

        #region Properties
        public string TrackLayout
        {
            get { return _trackLayout; }
            set { _trackLayout = value; }
        }

        public string MatchPattern
        {
            get { return _matchPattern; }
            set { _matchPattern = value; }
        }

        public RegexOptions MatchOptions
        {
            get { return _matchOptions; }
            set { _matchOptions = value; }
        }

        public string ParsePattern
        {
            get { return _parsePattern; }
            set { _parsePattern = value; _hshSourceTokens = null; }
        }

        public RegexOptions ParseOptions
        {
            get { return _parseOptions; }
            set { _parseOptions = value; }
        }

        public ReaderSourceType ReaderSourceType
        {
            get { return _readerSourceType; }
            set { _readerSourceType = value; }
        }

        public AdvRelsMobileSourceFields InputFieldContext
        {
            get { return _inputFieldContext; }
            set { _inputFieldContext = value; }
        }

        public AdvRelsMobileScreenContexts ScreenContext
        {
            get { return _screenContext; }
            set { _screenContext = value; }
        }
        #endregion

        /// <summary>
        /// ScreenContext is treated as flags: the relationship applies when it is Any or contains
        /// every bit of the requested screen. Example: ScreenContext A|B accepts A or A|B, but not
        /// A|C.
        /// </summary>
        public bool IsValidOnScreen(AdvRelsMobileScreenContexts screenContext)
        {
            // If ScreenContext is 0, it applies to all screens.
            if (ScreenContext == AdvRelsMobileScreenContexts.Any || ((ScreenContext & screenContext) == screenContext))
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Builds the string to test from up to three parts, each null treated as empty. Without a
        /// TrackLayout the parts are joined: "AB", null, "EF" gives "ABEF". With layout "{1}|{2}"
        /// the same parts give "AB|" and data3 is dropped. The replacements run in order, so a
        /// "{2}" or "{3}" inside data1 is itself replaced.
        /// </summary>
        public string GetTrackData(string data1, string data2, string data3)
        {
            string trackData = "";

            if (data1 == null)
            {
                data1 = "";
            }
            if (data2 == null)
            {
                data2 = "";
            }
            if (data3 == null)
            {
                data3 = "";
            }

            trackData = data1 + data2 + data3;

            if (String.IsNullOrEmpty(this.TrackLayout))
            {
                return trackData;
            }
            else
            {
                trackData = this.TrackLayout.Replace("{1}", data1);
                trackData = trackData.Replace("{2}", data2);
                trackData = trackData.Replace("{3}", data3);
                return trackData;
            }

        }

        #region Overrides
        /// <summary>
        /// With a ParsePattern, TryGetParseTokenValues swaps _hshSourceTokens for a new dictionary
        /// on each call, so tokens are parsed again from TestValue every time and its true/false
        /// result is not used here. Without a pattern the same dictionary, created empty, is
        /// returned until IsMatch or the ParsePattern setter clears it.
        /// </summary>
        internal override Dictionary<string, string> GetSourceTokens()
        {
            if (_hshSourceTokens == null)
            {
                _hshSourceTokens = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            }
            if (!String.IsNullOrEmpty(this.ParsePattern))
            {
               this.TryGetParseTokenValues(ref _hshSourceTokens);
               return _hshSourceTokens;
            }
            else
            {
                return _hshSourceTokens;
            }
        }
        #endregion

        /// <summary>
        /// Discards whatever dictionary is passed in and fills a new case-insensitive one. Returns
        /// true with no tokens when there is no ParsePattern, true when the pattern matches
        /// TestValue (null treated as empty), and false when it does not, in which case every group
        /// name still gets a null token. An invalid pattern makes the Regex constructor throw
        /// ArgumentException.
        /// </summary>
        public bool TryGetParseTokenValues(ref Dictionary<string, string> hshParseTokenValues)
        {
            hshParseTokenValues = null;
            if (hshParseTokenValues == null)
            {
                hshParseTokenValues = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            }

            if (String.IsNullOrEmpty(this.ParsePattern))
            {
                return true;
            }
            else
            {
                Regex rexParse = new Regex(this.ParsePattern, this.ParseOptions);
                string testValue = TestValue;
                if (testValue == null)
                {
                    testValue = "";
                }
                Match mtc = rexParse.Match(testValue);
                // Group names include numbered names such as "1" for unnamed groups, which become
                // tokens too. Example: pattern (?<id>\d+)(?<suffix>[A-Z])? on "42" gives id = "42"
                // and suffix = null.
                string[] grpNames = GetParseGroupNames();

                if (mtc.Success)
                {
                    foreach (string grpName in grpNames)
                    {
                        if (grpName == "0")
                        {
                            // We don't care about the overall match.
                            continue;
                        }
                        Group grp = mtc.Groups[grpName];
                        if (grp.Success)
                        {
                            AdvancedRelationship.AddToken(hshParseTokenValues, grpName, grp.Value);
                        }
                        else
                        {
                            AdvancedRelationship.AddToken(hshParseTokenValues, grpName, null);
                        }
                    }
                    return true;
                }
                else
                {
                    foreach (string grpName in grpNames)
                    {
                        // Skip the group name that .NET Regex always auto-assigns to the overall match.
                        if (grpName != "0")
                        {
                            AdvancedRelationship.AddToken(hshParseTokenValues, grpName, null);
                        }
                    }
                    return false;
                }
            }
        }

        private string[] GetParseGroupNames()
        {
            // Compiled again with the same options, so its group names line up with the Regex used
            // for matching.
            Regex rexParse = new Regex(this.ParsePattern, this.ParseOptions);
            return rexParse.GetGroupNames();
        }

        /// <summary>
        /// The filters return false before any state changes, so a rejected call keeps the previous
        /// test value and tokens. Any on the relationship's ReaderSourceType or InputFieldContext
        /// accepts every caller value.
        /// </summary>
        public bool IsMatch(string data1, string data2, string data3, AdvRelsMobileScreenContexts screenContext, AdvRelsMobileSourceFields inputContext, ReaderSourceType readerType)
        {
            string testValue = null;

            if (this.ReaderSourceType != ReaderSourceType.Any && readerType != this.ReaderSourceType)
            {
                return false;
            }

            if ((InputFieldContext != AdvRelsMobileSourceFields.Any) && (InputFieldContext != inputContext))
            {
                return false;
            }
            if (!IsValidOnScreen(screenContext))
            {
                return false;
            }

            testValue = data1;
            // For magnetic stripe or Any readers the parts are laid out by GetTrackData, which
            // never returns null; other readers test data1 alone.
            if (readerType == ReaderSourceType.MagStripeReader || readerType == ReaderSourceType.Any)
            {
                testValue = GetTrackData(data1, data2, data3);
            }

            // Remember the last data we used for matching, so that it can be
            // used for processing parsing tokens.
            _testValue = testValue;
            // Cleared before the null check, so even a null data1 resets the cached tokens.
            _hshSourceTokens = null;

            if (testValue == null)
            {
                return false;
            }

            // If there is no Match pattern, it means it is for "all" (* or .*).
            if (String.IsNullOrEmpty(this.MatchPattern))
            {
                return true;
            }
            else
            {
                // The pattern is not anchored by this call, so it may match anywhere in the value
                // unless it uses ^ and $.
                return Regex.Match(testValue, this.MatchPattern, this.MatchOptions).Success;
            }
        }
    }

    /// <summary>
    /// Plain field holder for one relationship's settings, matching the properties of
    /// AdvancedRelationshipMobile plus a name.
    /// </summary>
    public class AdvancedRelationshipRecord
    {
        public int RelationID;
        public string RelationName;
        public string TrackLayout;
        public string MatchPattern;
        public RegexOptions MatchOptions;
        public string ParsePattern;
        public RegexOptions ParseOptions;
        public AdvRelsMobileScreenContexts Context;
        public ReaderSourceType ReaderType;
    }

    public class AdvancedRelationshipObject
    {
        public AdvancedRelationshipRecord RelationInfo;
        public List<AdvancedRelationshipOutputRecord> OutputMappings;

        /// <summary>
        /// Both members start non-null, so callers can add output mappings at once.
        /// </summary>
        public AdvancedRelationshipObject()
        {
            RelationInfo = new AdvancedRelationshipRecord();
            OutputMappings = new List<AdvancedRelationshipOutputRecord>();
        }
    }

    public class AdvancedRelationshipMatch
    {
        public AdvancedRelationshipRecord RelationshipInfo;
        public string Data;
        public Match RegexMatch;

        /// <summary>
        /// Only RelationshipInfo is created; Data and RegexMatch start null.
        /// </summary>
        public AdvancedRelationshipMatch()
        {
            RelationshipInfo = new AdvancedRelationshipRecord();
        }
    }

    /// <summary>
    /// Field holder for one output mapping, the kind listed under
    /// AdvancedRelationshipObject.OutputMappings.
    /// </summary>
    public class AdvancedRelationshipOutputRecord
    {
        public int ID;
        public int RelationID;
        public string OutputField;
        public string OutputTranslation;
    }

    public class AdvancedRelationshipResult
    {
        string _fieldName = null;
        string _valueUnparsed = null;
        string _valueResult = null;

        /// <summary>
        /// True only for a non-null FieldName equal to "Focused" ignoring case; null gives false.
        /// </summary>
        public bool IsForFocusedField
        {
            get { return ((_fieldName != null) && (_fieldName.Equals("Focused", StringComparison.InvariantCultureIgnoreCase))); }
        }

        #region Properties
        public string FieldName
        {
            get { return _fieldName; }
            set { _fieldName = value; }
        }

        public string ValueUnparsed
        {
            get { return _valueUnparsed; }
            set { _valueUnparsed = value; }
        }

        public string Value
        {
            get { return _valueResult; }
            set { _valueResult = value; }
        }

        /// <summary>
        /// Null parts print as empty: FieldName "Qty" with a null Value gives "Qty = ".
        /// </summary>
        public override string ToString()
        {
            return FieldName + " = " + Value;
        }
        #endregion
    }
}
