/*
 * Joins two conditions with and or or, forming the inner nodes of the tree AdvancedConditionParser
 * builds. One recursive writer produces both the display text and the serialized text. The two
 * differ only in the separator before the operator and in which method renders each leaf.
 */
using Newtonsoft.Json;
using System;
using System.IO;

namespace Elvetix.Core.ProcessAutomation.Conditions
{
    public class LogicalCondition : Condition
	{
		Condition _left;
		Condition _right;

		public LogicalCondition() : this(LogicalOperator.And)
		{

		}

		public LogicalCondition(LogicalOperator op)
		{
			Operator = op;
		}

		public LogicalOperator Operator { get; set; }

		[JsonIgnore]
		public Condition LeftOperand
		{
			get
			{
				return _left;
			}
			// Setting an operand also points its Parent at this node, so each child can reach the
			// node that holds it.
			set
			{
				if (value != null)
				{
					value.Parent = this;
				}
				_left = value;
			}
		}

		[JsonIgnore]
		public Condition RightOperand
		{
			get
			{
				return _right;
			}
			set
			{
				if (value != null)
				{
					value.Parent = this;
				}
				_right = value;
			}
		}

		public override string ToString()
		{
			using (StringWriter sb = new StringWriter())
			{
				WriteString(sb, this, "<br/>", delegate (Condition condition) {
					return condition.ToString();
				});
				return sb.ToString();
			}
		}

		private static void WriteString(TextWriter tw, Condition condition, string logicalConditionSeparator, Func<Condition, string> serializeCondition)
		{
			if (condition != null)
			{
				if (condition is LogicalCondition lc)
				{
					WriteString(tw, lc.LeftOperand, logicalConditionSeparator, serializeCondition);
					tw.Write($"{logicalConditionSeparator}{lc.Operator.ToString().ToUpper()} ");
					// Only a right operand that is itself logical gets parentheses; since the
					// parser groups equal operators from the left, Or(And(A, B), C) writes as "A
					// AND B OR C" and And(A, Or(B, C)) as "A AND (B OR C)", and both parse back to
					// the same tree.
					if (lc.RightOperand is LogicalCondition)
					{
						tw.Write("(");
					}
					WriteString(tw, lc.RightOperand, logicalConditionSeparator, serializeCondition);
					if (lc.RightOperand is LogicalCondition)
					{
						tw.Write(")");
					}
				}
				else
				{
					tw.Write(serializeCondition(condition));
				}
			}
		}

		public override string Serialize()
		{
			using (StringWriter sb = new StringWriter())
			{
				WriteString(sb, this, " ", delegate (Condition condition) {
					return condition.Serialize();
				});
				return sb.ToString();
			}
		}

		public override bool Deserialize(string conditionName, params string[] args)
		{
			throw new NotSupportedException();
		}
	}
}
