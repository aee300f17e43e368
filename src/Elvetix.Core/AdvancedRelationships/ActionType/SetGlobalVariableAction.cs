/*
 * Action that gives a global variable, named in Misc1, a value built from the token-bearing text
 * in Misc2, so that later actions can refer to it.
 */
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.SetGlobalVariable, "Set Global Variable", "Sets a global variable with the specified name so that it can be referenced later.")]
    [DesktopAdvRelAction(AdvRelsDesktopScreenContexts.Any)]
    [SerializableObject]
    public class SetGlobalVariableAction : AdvRelAction
    {
        [SerializableProperty]
        public string VarName
        {
            get { return this.Misc1; }
            set { this.Misc1 = value; }
        }

        [SerializableProperty]
        public string TokenizedValue
        {
            get { return this.Misc2; }
            set { this.Misc2 = value; }
        }

        public bool TryTranslateValue(out string result)
        {
            result = null;
            // Always returns true. The value is resolved on each call, so tokens reflect the
            // values current at that moment rather than any earlier ones.
            result = ActionList.ReplaceTokens(this, TokenizedValue);
            return true;
        }
    }}
