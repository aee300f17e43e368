/*
 * Desktop action that sets a field to a token-bearing value, either for the current asset or for
 * all current assets. The field key lives in Misc1, the value in Misc2, and the all-assets flag in
 * Misc4 as "0" or "1". The field name Focused marks the action as aimed at whichever field has
 * focus.
 */
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.Utilities;
using System;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.SetDesktopField, "Set Field", "Sets the specified field with a value.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    [SerializableObject]
    public class SetDesktopFieldAction : AdvRelAction
    {
        public SetDesktopFieldAction()
        {
            this.ApplyToAllAssets = false;
        }
        [SerializableProperty]
        public AdvRelsDesktopSetField Field
        {
            get { return string.IsNullOrEmpty(this.Misc1) ? null : new AdvRelsDesktopSetField(this.Misc1); }
            // Null empties the slot, and the getter reads an empty slot back as null.
            set { this.Misc1 = value == null ? null : value.ToStringKey(); }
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
                if (this.Field == null)
                    return false;
                // The comparison ignores case, so a field key of "focused" also counts.
                return this.Field.ToString().Equals("Focused", StringComparison.OrdinalIgnoreCase);
            }
        }

        public bool TryTranslateValue(out string result)
        {
            result = null;
            // Always returns true. The value is resolved afresh on every call, so it reflects the
            // tokens current at that moment.
            result = ActionList.ReplaceTokens(this, TokenizedValue);
            return true;
        }

        public override string ToString()
        {
            // With no field set, the name part prints as empty, giving text such as Set field ''
            // to 'x'.
            var str = "Set field '" + Field?.ToString() + "' to '" + TokenizedValue + "'";
            if (this.ApplyToAllAssets)
                str += " for all current assets";
            return str;
        }
    }
}
