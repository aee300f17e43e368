/*
 * Holds one text comparison: two operands, or a single operand for the emptiness check, plus an
 * operator. It converts between three forms: a readable sentence from ToString, call text from
 * Serialize, and back again in Deserialize from a parsed name and argument list. The parser
 * matches the expression names in the attribute before it calls Deserialize. Serialize writes the
 * operator as the lower-cased enum name, so that name has to appear in the list for the text to
 * parse again. The parser sets Inverted only after Deserialize succeeds.
 */
using Elvetix.Core.Utilities;

namespace Elvetix.Core.ProcessAutomation.Conditions
{
	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "*")]
	[SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "*")]
    [Condition("Comparison", ExpressionNames = new string[] { "contains", "equals", "greaterthan", "greaterthanorequals", "greatherthanorequals", "lessthan", "lessthanorequals", "startswith", "endswith", "like", "regex", "isempty" })]
    public class ComparisonCondition : Condition
    {
        // Left is the only operand IsEmpty uses; for that type Right is neither serialized nor
        // read back.
        public string Left { get; set; }
        public string Right { get; set; }

        // Stays Equals until Deserialize or a caller sets another type.
        public ConditionComparisonType ComparisonType { get; set; } = ConditionComparisonType.Equals;

        public override string ToString()
        {
            // IsEmpty is handled before the switch because it has no right side, and its output
            // lacks the quotes the other forms add: Left "name" with Inverted set gives "name is
            // not empty".
            if (ComparisonType == ConditionComparisonType.IsEmpty)
            {
                return Left + " is" + (Inverted ? " not " : " ") + "empty";
            }
            string comparison = null;
            switch (ComparisonType)
            {
                case ConditionComparisonType.Contains:
                    if (Inverted)
                    {
                        comparison = "does not contain";
                    }
                    else
                    {
                        comparison = "contains";
                    }
                    break;

                case ConditionComparisonType.EndsWith:
                    if (Inverted)
                    {
                        comparison = "does not end with";
                    }
                    else
                    {
                        comparison = "ends with";
                    }
                    break;

                case ConditionComparisonType.Equals:
                    if (Inverted)
                    {
                        comparison = "does not equal";
                    }
                    else
                    {
                        comparison = "equals";
                    }
                    break;

                case ConditionComparisonType.GreaterThan:
                    if (Inverted)
                    {
                        comparison = "is not greater than";
                    }
                    else
                    {
                        comparison = "is greater than";
                    }
                    break;

                case ConditionComparisonType.GreatherThanOrEquals:
                    if (Inverted)
                    {
                        comparison = "is not greater than or equals";
                    }
                    else
                    {
                        comparison = "is greater than or equals";
                    }
                    break;

                case ConditionComparisonType.LessThan:
                    if (Inverted)
                    {
                        comparison = "is not less than";
                    }
                    else
                    {
                        comparison = "is less than";
                    }
                    break;

                case ConditionComparisonType.LessThanOrEquals:
                    if (Inverted)
                    {
                        comparison = "is not less than or equals";
                    }
                    else
                    {
                        comparison = "is less than or equals";
                    }
                    break;

                case ConditionComparisonType.Like:
                    if (Inverted)
                    {
                        comparison = "is not like";
                    }
                    else
                    {
                        comparison = "is like";
                    }
                    break;

                case ConditionComparisonType.RegEx:
                    if (Inverted)
                    {
                        comparison = "not regex like";
                    }
                    else
                    {
                        comparison = "regex like";
                    }
                    break;

                case ConditionComparisonType.StartsWith:
                    if (Inverted)
                    {
                        comparison = "not starts with";
                    }
                    else
                    {
                        comparison = "starts with";
                    }
                    break;

                // A type without its own case shows its enum name and gives no sign of Inverted.
                default:
                    comparison = ComparisonType.ToString();
                    break;
            }
            // Example: Contains with Left "abc", Right "b" and Inverted set gives "'abc' does not
            // contain 'b'".
            return "'" + Left + "' " + comparison + " '" + Right + "'";
        }

        public override string Serialize()
        {
            // IsEmpty is written with Left alone, matching the single argument Deserialize asserts
            // for "isempty".
            if (this.ComparisonType == ConditionComparisonType.IsEmpty)
            {
                return Serialize(this.ComparisonType.ToString().ToLower(), this.Left);
            }
            else
            {
                return Serialize(this.ComparisonType.ToString().ToLower(), this.Left, this.Right);
            }
        }

        public override bool Deserialize(string conditionName, params string[] args)
        {
            // A name that does not parse as a ConditionComparisonType returns false before any
            // property is changed.
            if (EnumEx.TryParse<ConditionComparisonType>(conditionName, true, out ConditionComparisonType comparisonType) == false)
            {
                return false;
            }
            // The type is set before the name switch and the argument check, so a call that later
            // returns false or does not finish still leaves the new type in place.
            this.ComparisonType = comparisonType;
            switch (conditionName.ToLower())
            {
                case "contains":
                case "lessthan":
                case "endswith":
                case "equals":
                case "greaterthan":
                case "greaterthanorequals":
                case "greatherthanorequals":
                case "lessthanorequals":
                case "startswith":
                case "like":
                case "regex":
                    // The count is asserted before args is indexed, so args[0] and args[1] are
                    // read only after two arguments are confirmed.
                    AssertArgumentCount(args, 2);
                    this.Left = args[0];
                    this.Right = args[1];
                    break;

                case "isempty":
                    AssertArgumentCount(args, 1);
                    this.Left = args[0];
                    break;

                // Reached for a name that parses as an enum member but is not listed above; false
                // lets the parser try the next supported type.
                default:
                    return false;
            }
            return true;
        }
	}
}
