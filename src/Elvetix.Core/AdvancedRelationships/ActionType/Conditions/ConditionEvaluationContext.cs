/*
 * Carries the action a condition is evaluated for; the parameterless constructor leaves Action
 * null.
 */
using System;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Conditions
{
    public class ConditionEvaluationContext
    {
        public ConditionEvaluationContext()
        {
        }

        public ConditionEvaluationContext(AdvRelAction action) {
            this.Action = action;
        }

        public AdvRelAction Action { get; set; }
    }
}
