/*
 * Round-trips an automation rule through Serialize and Deserialize. The rule's only step is a
 * condition carrying a comment, and the test checks that the comment survives.
 */
using Elvetix.Core.ProcessAutomation;
using Elvetix.Core.ProcessAutomation.Conditions;
using Elvetix.Core.ProcessAutomation.Triggers;
using Xunit;

namespace Elvetix.Tests.ElvetixCore
{
    public class AutomationRuleTests
    {
        [Fact]
        public void ConditionStepKeepsItsCommentThroughSaveAndLoad()
        {
            var rule = new AutomationRule { Trigger = new ManualTrigger() };
            rule.Actions.Add(new ActionList(null) { new ActionCondition { Comment = "Hold 1Z items", Condition = new ComparisonCondition { Left = "a", Right = "a" } } });

            // Actions[0][0] is the first step of the first action list.
            var loaded = AutomationRule.Deserialize(rule.Serialize());
            Assert.Equal("Hold 1Z items", loaded.Actions[0][0].Comment);
        }
    }
}
