/*
 * Parses a condition expression into a LogicalCondition and checks its normalized text, then
 * checks that comparison conditions survive a serialize-and-parse trip. It then builds a rule
 * whose condition step sets a variable and round-trips that rule. Last, it replaces {{…}}
 * variables in text from an execution context.
 */
using System.Collections.Generic;
using System.Linq;
using Elvetix.Core.ProcessAutomation;
using Elvetix.Core.ProcessAutomation.Actions;
using Elvetix.Core.ProcessAutomation.Conditions;
using Elvetix.Core.ProcessAutomation.Conditions.IO;
using Elvetix.Core.ProcessAutomation.Engine;
using Elvetix.Core.ProcessAutomation.Triggers;
using Xunit;

namespace Elvetix.Tests.Library
{
    public class ProcessAutomationTests
    {
        [Fact]
        public void RuleWithParsedConditionSavesLoadsAndFillsVariables()
        {
            // SupportedConditionTypes lists what the parser may build; here it gets the types from
            // AutomationHelper.GetConditions.
            var parser = new AdvancedConditionParser { SupportedConditionTypes = AutomationHelper.GetConditions().ToArray() };
            var condition = (LogicalCondition)parser.Parse("@equals('{{trigger.barcode}}', '1Z') and (@!isempty(\"{{name}}\") or true)");
            // Serialize normalizes the text: spaces after commas go, "and" and "or" become AND and
            // OR, and the double-quoted argument comes back single-quoted.
            Assert.Equal("@equals('{{trigger.barcode}}','1Z') AND (@!isempty('{{name}}') OR true)", condition.Serialize());
            // The "!" after "@" sets Inverted on the isempty condition, which is the left operand
            // of the parenthesised OR.
            Assert.True(((LogicalCondition)condition.RightOperand).LeftOperand.Inverted);
            var atLeast = new ComparisonCondition { Left = "{{count}}", Right = "3", ComparisonType = Elvetix.Core.AdvancedRelationships.ActionType.Conditions.ConditionComparisonType.GreatherThanOrEquals };
            Assert.Equal("@greatherthanorequals('{{count}}','3')", parser.Parse(atLeast.Serialize()).Serialize());
            var name = new ComparisonCondition { Left = "{{name}}", Right = "O'Brien" };
            // A right value containing an apostrophe comes back intact through serialize and
            // parse.
            Assert.Equal("O'Brien", ((ComparisonCondition)parser.Parse(name.Serialize())).Right);

            var rule = new AutomationRule { Name = "Hold 1Z", Trigger = new EventTrigger { EventType = EventType.BeforeSubmitManifest } };
            var step = new ActionCondition { Condition = condition };
            step.TruePart.Add(new SetVariableAction { TargetVariableName = "cancel", Value = "true" });
            var list = new ActionList(null) { step };
            rule.Actions.Add(list);

            var loaded = AutomationRule.Deserialize(rule.Serialize());
            // The loaded trigger's key joins the trigger type name and the event type with a dash.
            Assert.Equal("EventTrigger-BeforeSubmitManifest", loaded.Trigger.Key);
            var loadedStep = (ActionCondition)loaded.Actions[0][0];
            Assert.Equal(condition.Serialize(), loadedStep.Condition.Serialize());
            var set = (SetVariableAction)loadedStep.TruePart[0];
            Assert.Equal("cancel=true", set.TargetVariableName + "=" + set.Value);

            var context = ExecutionContext.FromVariables(new RuleEngine(), new Dictionary<string, string> { { "trigger.barcode", "1Z99" }, { "global.user", "ann" } });
            // Known variables take their values, and the unknown {{missing}} becomes empty, which
            // leaves ", ." at the end.
            Assert.Equal("1Z99 by ann, .", context.ReplaceVariables("{{trigger.barcode}} by {{global.user}}, {{missing}}.").Value);
        }
    }
}
