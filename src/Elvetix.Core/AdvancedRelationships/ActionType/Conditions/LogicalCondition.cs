/*
 * Combines child conditions with And or Or: Evaluate folds the operands left to right, and
 * ToString joins their text with the operator, bracketing nested Or groups.
 */
using Elvetix.Core.ObjectSerializer;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Conditions
{
    [SerializableObject]
    public class LogicalCondition : ActionCondition
    {
        /// <summary>
        /// A parameterless instance uses And with an empty operand list.
        /// </summary>
        public LogicalCondition()
            : this(LogicalOperator.And) {
        }

        public LogicalCondition(LogicalOperator op) {
            this.Operands = new List<ActionCondition>();
            this.Operator = op;
        }
        public LogicalCondition(LogicalOperator op, params ActionCondition[] operands)
            : this(op) {

            // Replaces the empty list made by the chained constructor with a copy of the given
            // operands.
            this.Operands = new List<ActionCondition>(operands);
        }

        [SerializableProperty]
        public List<ActionCondition> Operands { get; private set; }

        [SerializableProperty]
        public LogicalOperator Operator { get; set; }

        public override bool Evaluate(ConditionEvaluationContext context) {
            // No operands count as true.
            if (this.Operands.Count <= 0) {
                return true;
            }

            // The first operand is always evaluated; with a single operand the operator is never
            // checked, so even an unknown operator returns that result.
            bool result = this.Operands[0].Evaluate(context);

            for (int i = 1; i < this.Operands.Count; ++i) {
                switch (this.Operator) {
                    case LogicalOperator.And:
                        // Stops at the first false operand without evaluating the rest.
                        if (!result) {
                            return false;
                        }
                        result = result && this.Operands[i].Evaluate(context);
                        break;
                    case LogicalOperator.Or:
                        // Once result is true, the || skips evaluating later operands, but the
                        // loop still runs to the end.
                        result = result || this.Operands[i].Evaluate(context);
                        break;
                    default:
                        throw new NotSupportedException("Unrecognized operator: " + this.Operator.ToString());
                }
            }

            return result;
        }

        public override string ToString() {
            if (this.Operands.Count == 0) {
                return "";
            }

            string sb = "";
            for (int i = 0; i < this.Operands.Count; ++i) {
                ActionCondition op = Operands[i];
                if (i >= 1) {
                    // Example: And over A and an Or of B and C gives "A -And ( B -Or C )"; a
                    // nested And, or an Or with a single operand, is not bracketed.
                    sb += " -" + Operator.ToString() + " ";
                }
                if (op is LogicalCondition) {
                    var c = op as LogicalCondition; 
                    if (c.Operator == LogicalOperator.Or && c.Operands.Count > 1) {
                        sb += "( " + op.ToString() + " )";
                    } else {
                        sb += (op).ToString();
                    }
                } else {
                    sb += (op).ToString();
                }
            }
            return sb;
        }
    }
}
