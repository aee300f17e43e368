/*
 * Action that ends an action sequence, optionally carrying a return value that is stored with
 * tokens in Misc1.
 */
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.Return, "Return", "This ends the action sequence and optionally returns a value.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    [SerializableObject]
    public class ReturnAction : AdvRelAction
    {
        [SerializableProperty]
        public string ReturnValue
        {
            get { return this.Misc1; }
            set { this.Misc1 = value; }
        }

        public bool TryTranslateValue(out string result)
        {
            result = null;
            // Always returns true, so a caller never sees false. The result is whatever
            // ActionList.ReplaceTokens produces for ReturnValue, resolved again on each call.
            result = ActionList.ReplaceTokens(this, ReturnValue);
            return true;
        }
    }
}
