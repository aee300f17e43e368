/*
 * Builds a DataSet holding a relationship row, its trigger condition and its two actions, and
 * turns it into an AdvancedRelationshipDesktop through AdvRelDesktopHelper. The test then checks
 * that the trigger matches a status regex. A RegexParse action splits a user global token into
 * named tokens, and a set-field action substitutes those tokens when its JSON comparison condition
 * holds. A second test checks the IsEmpty comparison on its own.
 */
using System.Collections.Generic;
using System.Data;
using Elvetix.Core.AdvancedRelationships;
using Elvetix.Core.AdvancedRelationships.ActionType;
using Elvetix.Core.AdvancedRelationships.ActionType.Conditions;
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.Desktop.Conditions;
using Xunit;

namespace Elvetix.Tests.ElvetixCore
{
    public class AdvancedRelationshipTests
    {
        [Fact]
        public void RuleFromServerRowsChecksItsTriggerAndReplacesTokens()
        {
            var ds = new DataSet();
            var rels = ds.Tables.Add("AdvRelsDesktop");
            foreach (var c in new[] { "RelationID", "RelationName", "ScreenContext", "TriggerType" }) rels.Columns.Add(c);
            // Relation 7 triggers on a field value change; the condition and action rows below
            // link to it through RelationID 7.
            rels.Rows.Add(7, "Hold items", 0, (int)AdvRelTriggerType.FieldValueChanged);
            var conds = ds.Tables.Add("AdvRelTriggerConditions");
            foreach (var c in new[] { "ID", "RelationID", "ConditionType", "Misc1", "Misc2", "Misc3", "Misc4", "Misc5" }) conds.Columns.Add(c);
            // Misc1 holds the Status field's number as text, and Misc2 holds the anchored regex
            // ^HOLD$, which must match the whole value.
            conds.Rows.Add(1, 7, (int)AdvRelConditionType.FieldValueChanged, ((int)AdvRelSourceFields.Status).ToString(), "^HOLD$", "1", null, null);
            var actions = ds.Tables.Add("AdvRelActionsDesktop");
            foreach (var c in new[] { "ID", "RelationID", "Priority", "ActionType", "Misc1", "Misc2", "Misc3", "Misc4", "Misc5", "Condition" }) actions.Columns.Add(c);
            // The set-field action (ID 11, priority 2) writes "${prefix}/${num}" only if its JSON
            // condition ${num} > 100 holds. It is added before the regex action, yet Actions[1]
            // below is this one. So the list does not follow row order; priority and ID both put
            // the regex action first.
            actions.Rows.Add(11, 7, 2, (int)AdvRelsActionType.SetDesktopField, "0", "${prefix}/${num}", null, null, null,
                "{\".name\":\"ComparisonCondition\",\"Left\":\"${num}\",\"ComparisonType\":\"GreaterThan\",\"Right\":\"100\"}");
            // The regex splits a value such as ABC-123 into prefix ABC and num 123. Misc2 names
            // the input as the ${AssetTag} token.
            actions.Rows.Add(10, 7, 1, (int)AdvRelsActionType.RegexParse, @"^(?<prefix>[A-Z]+)-(?<num>\d+)$", "${AssetTag}", null, null, null, null);

            AdvancedRelationshipDesktop rel = AdvRelDesktopHelper.GetAdvancedRelationships(ds)[0];

            var status = new AdvRelSourceField(AdvRelSourceFields.Status);
            Assert.True(rel.TriggerConditions.HasTriggerField(status));
            // HOLD matches ^HOLD$, so the field conditions are met; OPEN does not match, so they
            // fail.
            Assert.True(rel.AreFieldConditionsMet(new Dictionary<AdvRelSourceField, string> { { status, "HOLD" } }));
            Assert.False(rel.AreFieldConditionsMet(new Dictionary<AdvRelSourceField, string> { { status, "OPEN" } }));

            // Tokens are cleared before AssetTag is set, so only this run's values feed the
            // actions.
            rel.Actions.ClearTokens();
            rel.SetUserGlobalTokenValue("AssetTag", "ABC-123");
            var regex = Assert.IsType<RegexParseAction>(rel.Actions[0]);
            var setField = Assert.IsType<SetDesktopFieldAction>(rel.Actions[1]);
            // Parsing ABC-123 stores prefix=ABC and num=123 as tokens, and the set-field action
            // sees them in the next steps.
            regex.ProcessAction();

            // With num 123, 123 > 100 holds, and TryTranslateValue turns ${prefix}/${num} into
            // ABC/123.
            Assert.True(setField.Condition.Evaluate(new ConditionEvaluationContext(setField)));
            Assert.True(setField.TryTranslateValue(out string value));
            Assert.Equal("ABC/123", value);
            Assert.Equal(11, setField.ID);

            var comparison = Assert.IsType<ComparisonCondition>(setField.Condition);
            // Not inverts the result, so true 123 > 100 gives false. After switching to LessThan,
            // the false 123 < 100 becomes true.
            comparison.Not = true;
            Assert.False(comparison.Evaluate(new ConditionEvaluationContext(setField)));
            comparison.ComparisonType = ConditionComparisonType.LessThan;
            Assert.True(comparison.Evaluate(new ConditionEvaluationContext(setField)));
        }

        [Fact]
        public void IsEmptyConditionTestsTheLeftValue()
        {
            // A lone set-field action in a list with a null owner is enough context, since these
            // comparisons use no tokens.
            var context = new ConditionEvaluationContext(new AdvRelActionList(null) { new SetDesktopFieldAction() }[0]);
            // IsEmpty tests only the left operand and the right is null: an empty string counts as
            // empty, "ABC" does not.
            Assert.True(new ComparisonCondition("", ConditionComparisonType.IsEmpty, null).Evaluate(context));
            Assert.False(new ComparisonCondition("ABC", ConditionComparisonType.IsEmpty, null).Evaluate(context));
        }
    }
}
