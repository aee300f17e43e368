/*
 * Mobile action that sets a field, chosen from the AdvRelsMobileSetField enum, to a token-bearing
 * value, either for the current asset or for all current assets. The field is stored as its
 * integer in Misc1, the value in Misc2 and the flag in Misc4. Value resolves the tokens once and
 * caches the result, while TryTranslateValue resolves them again on each call.
 */
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.Utilities;
using System;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.SetMobileField, "Set Mobile Field", "Sets the specified field with a value")]
    [MobileAdvRelAction(AdvRelsMobileScreenContexts.Any)]
    [SerializableObject]
    public class SetMobileFieldAction : AdvRelAction
    {
        public SetMobileFieldAction()
        {
            this.ApplyToAllAssets = false;
        }

        [SerializableProperty]
        public AdvRelsMobileSetField Field
        {
            get
            {
                var val = Misc1;
                // Empty text reads as None. Otherwise Enum.Parse reads the integer text the setter
                // writes, and would also accept a member name in any case. Text that names no
                // member throws.
                if (string.IsNullOrEmpty(val))
                    return AdvRelsMobileSetField.None;
                else return (AdvRelsMobileSetField)Enum.Parse(typeof(AdvRelsMobileSetField), val, true);
            }
            set { this.Misc1 = Convert.ToInt32(value).ToString(); }
        }

        [SerializableProperty]
        public string TokenizedValue
        {
            get { return this.Misc2; }
            set { this.Misc2 = value; }
        }

        [SerializableProperty]
        public bool ApplyToAllAssets
        {
            get
            {
                var res = this.Misc4;
                if (string.IsNullOrEmpty(res))
                    return false;
                return Convert2.ToBoolean(res);
            }
            // Written as "1" or "0". The setter is internal, so only code in this assembly can
            // change the flag.
            internal set { this.Misc4 = Convert.ToInt32(value).ToString(); }
        }

        public bool IsForFocusedField
        {
            get
            {
                // None returns false straight away. Otherwise the member name is compared with
                // Focused, ignoring case.
                if (this.Field == AdvRelsMobileSetField.None)
                    return false;
                return this.Field.ToString().Equals("Focused", StringComparison.OrdinalIgnoreCase);
            }
        }

        /// <summary>
        /// Cache behind Value; null means the value has not been resolved yet.
        /// </summary>
        private string _value;
        public string Value
        {
            get
            {
                // A null result is never kept, so it is resolved again on the next read. A
                // non-null result lasts for the life of the object.
                if (_value != null)
                    return _value;
                if (!TryTranslateValue(out _value))
                    _value = null;
                return _value;
            }
        }

        public bool TryTranslateValue(out string result)
        {
            result = null;
            // Resolves afresh on every call, unlike Value, which keeps its first non-null result.
            result = ActionList.ReplaceTokens(this, TokenizedValue);
            return true;
        }

        public override string ToString()
        {
            // The field prints as its member name, so an unset action reads Set field 'None' to
            // ''.
            var str = "Set field '" + this.Field.ToString() + "' to '" + TokenizedValue + "'";
            if (this.ApplyToAllAssets)
                str += " for all current assets";
            return str;
        }
    }
}
