/*
 * Keeps asset field/value pairs as one escaped key=value; text split across Misc1 and Misc2, and
 * turns it back into a dictionary keyed by AssetField. SetFieldValues builds and splits the text;
 * GetFieldPairs joins both parts, splits on unescaped semicolons, cuts each segment at its first
 * equals sign and wraps each key in an AssetField. GetValues also runs every value through
 * ActionList.ReplaceTokens. AssetField folds numbered item and H variable members into a base
 * field plus a VarId.
 */
using Elvetix.Core.ObjectSerializer;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.SubmitBackgroundAsset, "Submit Background Asset", "This will generate and submit an asset in the background.")]
    [DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.Any)]
    [MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.Any)]
    [SerializableObject]
    public class SubmitBackgroundAssetAction : AdvRelAction
    {
        /// <summary>
        /// Text up to 500 characters goes wholly into Misc1; anything beyond spills into Misc2,
        /// with no limit applied here.
        /// </summary>
        private const int MISC1_MAXLENGTH = 500;

        [SerializableProperty]
        public string AssetFieldValues1
        {
            get { return this.Misc1; }
            internal set { this.Misc1 = value; }
        }

        [SerializableProperty]
        public string AssetFieldValues2
        {
            get { return this.Misc2; }
            internal set { this.Misc2 = value; }
        }

        /// <summary>
        /// Sets the field/value pair Asset Fields
        /// </summary>
        /// <param name="hshFieldValues">Dictionary of AssetFields and string values to set for the specified fields</param>
        public void SetFieldValues(Dictionary<AssetField, string> hshFieldValues)
        {
            string strFieldValues = "";

            foreach (KeyValuePair<AssetField, string> kvp in hshFieldValues)
            {
                // Semicolons in a value are escaped as \; and null becomes empty: key K with value
                // a;b appends K=a\;b; and a null value gives K=;
                strFieldValues += kvp.Key.ToString() + "=" + (kvp.Value ?? "").Replace(";", "\\;") + ";";
            }

            string assetStringPart1 = strFieldValues;
            string assetStringPart2 = null;
            // The cut may fall inside a pair or an escape sequence, which is harmless because
            // every reader joins both parts before parsing. A 620-character text puts 500
            // characters in part 1 and 120 in part 2; at 500 or fewer, part 2 is set to null,
            // clearing any earlier overflow.
            if (strFieldValues.Length > MISC1_MAXLENGTH)
            {
                assetStringPart1 = strFieldValues.Substring(0, MISC1_MAXLENGTH);
                assetStringPart2 = strFieldValues.Substring(MISC1_MAXLENGTH);
            }

            this.AssetFieldValues1 = assetStringPart1;
            this.AssetFieldValues2 = assetStringPart2;
        }

        public Dictionary<AssetField, string> GetFieldPairs()
        {
            // Joining with + treats a null part as empty, so two null parts parse into an empty
            // dictionary.
            return GetFieldPairs(this.AssetFieldValues1 + this.AssetFieldValues2);
        }

        public Dictionary<AssetField, string> GetFieldPairs(string assetFieldValues)
        {
            Dictionary<string, string> hshPairs = ParseKeyValuePairs(assetFieldValues);
            Dictionary<AssetField, string> hshFieldValues = new Dictionary<AssetField, string>(hshPairs.Count);

            foreach (KeyValuePair<string, string> kvp in hshPairs)
            {
                // Keys arrive de-duplicated case-insensitively by ParseKeyValuePairs; Add throws
                // ArgumentException if two keys still yield equal AssetField values.
                var field = new AssetField(kvp.Key);

                hshFieldValues.Add(field, kvp.Value);
            }

            return hshFieldValues;
        }

        private Dictionary<AssetField, string> ParseValues(string assetFieldValues)
        {
            // The pairs come from the stored AssetFieldValues1 and AssetFieldValues2 through
            // GetFieldPairs(), then each value is replaced by its token-evaluated form.
            var hshFieldValues = GetFieldPairs();

            // Evaluate the expressions and tokens in the value
            if (hshFieldValues != null)
            {
                // Keys are copied first because the loop assigns into the same dictionary, and
                // changing it while enumerating its Keys can invalidate the enumerator.
                foreach (var field in new List<AssetField>(hshFieldValues.Keys))
                {
                    var expression = hshFieldValues[field];
                    hshFieldValues[field] = ActionList.ReplaceTokens(this, expression);
                }
            }

            return hshFieldValues;
        }

        /// <summary>
        /// Copies every source pair into the destination, overwriting matching keys: destination
        /// {a:1} with source {a:2, b:3} ends as {a:2, b:3}.
        /// </summary>
        private void AddDictionaryValues(Dictionary<string, string> hshDestination, Dictionary<string, string> hshSource)
        {
            foreach (var kvp in hshSource)
            {
                if (hshDestination.ContainsKey(kvp.Key))
                    hshDestination[kvp.Key] = kvp.Value;
                else
                    hshDestination.Add(kvp.Key, kvp.Value);
            }
        }

        public Dictionary<AssetField, string> GetValues()
        {
            return ParseValues(this.AssetFieldValues1 + this.AssetFieldValues2);
        }

        public string ReplaceTokens(string tokenizedString)
        {
            return ActionList.ReplaceTokens(this, tokenizedString);
        }

        /// <summary>
        ///   Parses the specified string as a list of key/value pairs. Each key/value pair should be delimited by a semi-colon, and the key itself
        ///   should be separated from the value by an equal sign.
        /// </summary>
        /// <param name = "keyValuePairString"></param>
        /// <returns></returns>
        private static Dictionary<string, string> ParseKeyValuePairs(string keyValuePairString)
        {
            // Keys compare case-insensitively, so A=1;a=2 leaves one entry whose stored key stays
            // A and whose value becomes 2.
            Dictionary<string, string> hshFields = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

            foreach (string strFieldValue in SplitStringWithEscapeCharacters(keyValuePairString, '\\', ';'))
            {
                string strName;
                string strValue = "";
                // Only the first equals sign splits, so K=a=b gives key K and value a=b, and K=
                // gives an empty value. Segments with no equals sign, such as the one from empty
                // input, are skipped; one starting with = throws ArgumentException.
                int intEqualPos = strFieldValue.IndexOf('=');
                if (intEqualPos >= 0)
                {
                    if (intEqualPos == 0)
                    {
                        throw new ArgumentException("One of the key/value pairs does not specify a key.", "keyValuePairString");
                    }
                    strName = strFieldValue.Substring(0, intEqualPos);
                    if (intEqualPos + 1 < strFieldValue.Length)
                    {
                        strValue = strFieldValue.Substring(intEqualPos + 1);
                    }

                    if (hshFields.ContainsKey(strName))
                    {
                        hshFields[strName] = strValue;
                    }
                    else
                    {
                        hshFields.Add(strName, strValue);
                    }
                }
            }

            return hshFields;
        }

        private static List<string> SplitStringWithEscapeCharacters(string input, char escape, char delimiter)
        {
            List<string> splitValues = new List<string>();
            // Reset on every character, so it ends true only when the last character is an
            // unescaped delimiter, which stops an empty trailing segment.
            bool isLastValueAdded = false;

            string originalSplitString = "";
            // input.Length is read directly, so null input throws NullReferenceException; empty
            // input yields one empty segment.
            for (int charIdx = 0; charIdx < input.Length; charIdx++)
            {
                isLastValueAdded = false;
                // An escape before a delimiter is dropped and the delimiter kept as text:
                // A=x\;y;B=1; splits into A=x;y and B=1. An escape before any other character
                // stays as a literal backslash.
                if (input[charIdx] == escape)
                {
                    // the next character is escaped, skip the escape character
                    if (charIdx + 1 < input.Length && input[charIdx + 1] == delimiter)
                    {
                        charIdx++;
                    }
                }
                else if (input[charIdx] == delimiter)
                {
                    splitValues.Add(originalSplitString);
                    originalSplitString = "";
                    isLastValueAdded = true;

                    continue;
                }

                originalSplitString += input[charIdx];
            }

            if (!isLastValueAdded)
            {
                splitValues.Add(originalSplitString);
            }

            return splitValues;
        }
    }

    public class AssetField : Elvetix.Core.Vars.ElvetixField<AssetFields>
    {
        public AssetField() : base()
        {
        }

        public AssetField(string keyString) : base(keyString)
        {
        }

        public AssetField(AssetFields field, int varId) : base(field, varId)
        {
        }

        public AssetField(AssetFields field) : base(field)
        {
        }

        public AssetField(AssetField field) : base(field)
        {
        }

        public override AssetFields Field
        {
            get
            {
                return base.Field;
            }
            set
            {
                // ItemVar3 becomes ItemVar with VarId 3; the range test and subtraction rely on
                // ItemVar1 to ItemVar20 being consecutive, and the getter then returns ItemVar.
                if (value >= AssetFields.ItemVar1 && value <= AssetFields.ItemVar20)
                {
                    base.Field = AssetFields.ItemVar;
                    this.VarId = (int) value - (int)AssetFields.ItemVar1 + 1;
                }
                else if (value >= AssetFields.HVar1 && value <= AssetFields.HVar10)
                {
                    // HVar1 to HVar10 fold into HVar with VarId 1 to 10; any other value is stored
                    // as is and leaves VarId unchanged.
                    base.Field = AssetFields.HVar;
                    this.VarId = (int)value - (int)AssetFields.HVar1 + 1;
                }
                else
                {
                    base.Field = value;
                }
            }
        }
    }
}
