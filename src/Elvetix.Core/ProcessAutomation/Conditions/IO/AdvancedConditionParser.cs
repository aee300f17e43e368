/*
 * Turns condition text into a tree of Condition objects. TokenReader first splits the text into
 * tokens, which are then read left to right using two stacks. Leaf conditions go onto the operand
 * stack, while and, or and open parentheses go onto the operator stack and are folded into
 * LogicalCondition nodes as precedence and closing parentheses require. Each @name(...) leaf is
 * built by the first matching type in SupportedConditionTypes. Both stacks are fields cleared at
 * the start of every parse, so one instance holds one parse at a time.
 */
using Elvetix.Core.ProcessAutomation.Conditions.Exceptions;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Core.ProcessAutomation.Conditions.IO
{
	public class AdvancedConditionParser
	{
		const string VAR_STARTSWITH = "{{";
		const string VAR_ENDSSWITH = "}}";

		Stack<Condition> _operandStack;
		Stack<string> _operatorStack;

		public Type[] SupportedConditionTypes { get; set; }

		public AdvancedConditionParser()
		{
			_operandStack = new Stack<Condition>();
			_operatorStack = new Stack<string>();
		}

		/// <summary>
		/// and and or share precedence 1 while "(" gets 0, so an incoming operator folds every
		/// pending and/or down to the nearest "(" and equal operators group from the left.
		/// </summary>
		int GetPrecedence(string op)
		{
			if (string.Equals(op, "and", StringComparison.OrdinalIgnoreCase) || string.Equals(op, "or", StringComparison.OrdinalIgnoreCase))
			{
				return 1;
			}
			if (string.Equals(op, "("))
			{
				return 0;
			}
			return 0;
		}

		/// <summary>
		/// Example for "A and B or C": when "or" arrives, the pending "and" has equal precedence
		/// and is folded into And(A, B) first, so the result is Or(And(A, B), C).
		/// </summary>
		void ProcessOperator(string op)
		{
			var opPrecedence = GetPrecedence(op);
			while (_operatorStack.Count > 0 && opPrecedence <= GetPrecedence(_operatorStack.Peek()))
			{
				ProcessBinaryNode(_operatorStack.Peek());
				_operatorStack.Pop();
			}
			_operatorStack.Push(op);
		}

		void ProcessBinaryNode(string op)
		{
			var right = _operandStack.Peek();
			_operandStack.Pop();
			var left = _operandStack.Peek();
			_operandStack.Pop();

			LogicalOperator logicalOp;
			if (string.Equals(op, "and", StringComparison.OrdinalIgnoreCase))
			{
				logicalOp = LogicalOperator.And;
			}
			else if (string.Equals(op, "or", StringComparison.OrdinalIgnoreCase))
			{
				logicalOp = LogicalOperator.Or;
			}
			else
			{
				throw new NotSupportedException("Invalid binary operator: " + op);
			}


			var newOperand = new LogicalCondition(logicalOp);
			newOperand.LeftOperand = left;
			newOperand.RightOperand = right;

			_operandStack.Push(newOperand);
		}

		private void ProcessRightParenthesis()
		{
			while (_operatorStack.Count > 0 && !string.Equals(_operatorStack.Peek(), "("))
			{
				ProcessBinaryNode(_operatorStack.Peek());
				_operatorStack.Pop();
			}
			// This pop removes the matching "(" itself, so it never reaches the final folding
			// loop.
			_operatorStack.Pop();
		}

		public Condition Parse(string condition)
		{
			TokenReader tr = new TokenReader();
			tr.Load(condition);

			return Parse4(tr);
		}

		Condition Parse4(TokenReader tr)
		{
			_operandStack.Clear();
			_operatorStack.Clear();

			while (!tr.IsEnd)
			{
				// Whitespace tokens are skipped; parameter tokens never reach this switch because
				// ParseConditionCommand2 consumes them through the closing parenthesis.
				tr.MoveNext(true);
				switch (tr.Current.Type)
				{
					case TokenType.StartGroup:
						_operatorStack.Push("(");
						break;

					case TokenType.EndGroup:
						ProcessRightParenthesis();
						break;

					case TokenType.ConditionName:
					case TokenType.TrueOrFalse:
						var tCondition = ParseConditionCommand2(tr);
						_operandStack.Push(tCondition);
						break;

					case TokenType.LogicalOperator:
						ProcessOperator(tr.Current.Value);
						break;
				}
			}

			// Operators still pending at the end are folded from the top of the stack down, each
			// taking the two newest operands.
			while (_operatorStack.Count > 0)
			{
				ProcessBinaryNode(_operatorStack.Peek());
				_operatorStack.Pop();
			}

			// Empty input leaves no operand and also ends here.
			if (_operandStack.Count != 1)
			{
				throw new NotSupportedException();
			}

			return _operandStack.Peek();
		}



		Condition ParseConditionCommand2(TokenReader tr)
		{
			if (tr.Current.Type == TokenType.TrueOrFalse)
			{
				if (tr.Current.Value.Equals("true", StringComparison.OrdinalIgnoreCase))
				{
					return new TrueCondition();
				}
				else if (tr.Current.Value.Equals("false", StringComparison.OrdinalIgnoreCase))
				{
					return new FalseCondition();
				}
			}

			//Handle basic command: @haskey("string", "string")
			var conditionStartPos = tr.Position;

			if (tr.Current.Type != TokenType.ConditionName)
			{
				throw new InvalidFormatException("This is not a condition.", tr.Position);
			}

			string conditionName = tr.Current.Value;
			// Drops the leading @, and a following ! marks the condition inverted: "@!contains"
			// yields the name "contains" with invert set.
			conditionName = conditionName.Substring(1);

			var invert = false;
			if (conditionName.StartsWith("!"))
			{
				invert = true;
				conditionName = conditionName.Substring(1);
			}

			if (tr.MoveNext(true) == false)
			{
				//We should always be able to move forward to the condition start and end.
				throw new InvalidFormatException("Unexpected end of expression.", tr.Position);
			}

			if (tr.Current.Type != TokenType.StartConditionParameters)
			{
				throw new InvalidFormatException("We expected the start of a condition parameter list here.", tr.Position);
			}

			List<string> parameters = new List<string>();
			var parametersEnded = false;
			while (!parametersEnded && tr.MoveNext(true))
			{
				switch (tr.Current.Type)
				{
					case TokenType.Parameter:
						var s = tr.Current.Value;
						// The tokenizer wraps every parameter in single quotes, whichever quote it
						// was written with; these two lines remove them.
						if (s != null && s.Length > 0 && s[0] == '\'') s = s.Substring(1);
						if (s != null && s.Length > 0 && s[s.Length - 1] == '\'') s = s.Substring(0, s.Length - 1);
						// A quote inside the value comes escaped, as Condition.Serialize writes it.
						if (s != null) s = s.Replace("\\'", "'");
						parameters.Add(s);
						break;

					case TokenType.EndConditionParameters:
						parametersEnded = true;
						break;

					case TokenType.ParameterSeparator:
						break;

					default:
						throw new InvalidFormatException("Not a valid condition parameter.", tr.Position);
				}
			}

			if (!parametersEnded)
			{
				throw new InvalidFormatException("The condition ended prematurely.", tr.Position);
			}

			// Only an argument-count error is turned into an InvalidFormatException at the
			// condition's start position; any other exception is rethrown unchanged.
			Condition condition = null;
			try
			{
				condition = CreateCondition(conditionName, invert, parameters.ToArray());
			}
			catch (Exception e)
			{
				if (e is InvalidNumberOfArguments)
				{
					throw new InvalidFormatException("Invalid Number of arguments for condition: " + conditionName, conditionStartPos, e);
				}
				throw;
			}

			if (condition == null)
			{
				throw new InvalidConditionException(conditionName, conditionStartPos);
			}
			return condition;
		}

		Condition CreateCondition(string conditionName, bool invert, string[] args)
		{
            if (SupportedConditionTypes == null)
            {
                return null;
            }
            // The first type whose attribute lists the name and whose Deserialize returns true
            // wins; a false result moves on to the next type.
            foreach (var t in SupportedConditionTypes)
			{
				var info = ConditionAttribute.GetAttribute(t);
				if (info == null) continue;
				if (info.IsValidExpressionName(conditionName))
				{
					var condition = (Condition)Activator.CreateInstance(t);
					var result = condition.Deserialize(conditionName, args);
					if (result)
					{
						// Inverted is set only after a successful Deserialize, so Deserialize
						// never sees the ! prefix.
						condition.Inverted = invert;
						return condition;
					}
				}
			}
			return null;
		}
	}
}
