/*
 * Decides whether an advanced relationship action's condition holds by comparing two texts, Left
 * and Right, after their tokens are replaced. Evaluate expands each side through the action's
 * list, which clears tokens that have no value. It then picks a comparison by ComparisonType and
 * inverts the result when Not is set. The serializer attributes mark the class and its four
 * settings for the object serializer, and ToString gives a readable form of the same settings.
 */
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.Utilities;
using System;
using System.Linq;
using System.Text.RegularExpressions;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Conditions
{
    [SerializableObject]
    public class ComparisonCondition : ActionCondition
    {
        public ComparisonCondition()
        {
        }

        /// <summary>
        /// Not starts false, so a condition built here holds exactly when its comparison does.
        /// </summary>
        public ComparisonCondition(string left, ConditionComparisonType comparisonType, string right)
        {
            this.Left = left;
            this.ComparisonType = comparisonType;
            this.Right = right;
        }
        
        [SerializableProperty]
        public bool Not { get; set; }

        [SerializableProperty]
        public ConditionComparisonType ComparisonType { get; set; }

        [SerializableProperty]
        public string Left { get; set; }

        [SerializableProperty]
        public string Right { get; set; }

        /// <summary>
        /// Replaces tokens in both sides, then compares them as text. Empty or null sides count as
        /// empty strings.
        /// </summary>
        public override bool Evaluate(ConditionEvaluationContext context) {
            AdvRelAction action = context.Action;
            AdvRelActionList actionList = action.ActionList;

            string left = null;
            // A non-empty side needs context.Action to belong to an action list, because the
            // replacement goes through that list. The replacement clears unknown tokens: with no
            // Status token in scope, "${Status}" becomes "" here.
            if (!String.IsNullOrEmpty(this.Left)) {
                left = actionList.ReplaceTokens(action, this.Left);
            }

            string right = null;
            if (!String.IsNullOrEmpty(this.Right)) {
                right = action.ActionList.ReplaceTokens(action, this.Right);
            }

            // An empty or null side stays null above and becomes "" here, so every comparison
            // below works on non-null strings.
            if (left == null) {
                left = String.Empty;
            }

            if (right == null) {
                right = String.Empty;
            }

            bool bResult = false;
            switch (this.ComparisonType) {
                // Text comparisons ignore case. Contains uses the current culture's ToLower, and
                // StartsWith/EndsWith use invariant culture.
                case ConditionComparisonType.Equals:
                    bResult = String.Equals(left, right, StringComparison.OrdinalIgnoreCase);
                    break;
                case ConditionComparisonType.Contains:
                    bResult = left.ToLower().Contains(right.ToLower());
                    break;
                case ConditionComparisonType.StartsWith:
                    bResult = left.StartsWith(right, StringComparison.InvariantCultureIgnoreCase);
                    break;
                case ConditionComparisonType.EndsWith:
                    bResult = left.EndsWith(right, StringComparison.InvariantCultureIgnoreCase);
                    break;
                case ConditionComparisonType.Like:
                    throw new NotImplementedException();
                case ConditionComparisonType.RegEx:
                    // Right is the pattern and Left the input. The match may be anywhere in Left,
                    // an empty Right matches every Left, and a Right that is no valid pattern
                    // makes Regex throw ArgumentException.
                    bResult = Regex.IsMatch(left, right, RegexOptions.IgnoreCase);
                    break;
                // Numeric when both sides parse as double. For example, "10" > "9" is true
                // numerically, but as text "10" sorts before "9". Otherwise String.Compare is
                // used, which is culture-sensitive.
                case ConditionComparisonType.GreaterThan: 
                    double temp;
                    if (double.TryParse(left, out temp) && double.TryParse(right, out temp)) {
                        bResult = Convert.ToDouble(left) > Convert.ToDouble(right);
                        break;
                    }
                    bResult = String.Compare(left, right) > 0;
                    break;
                case ConditionComparisonType.GreatherThanOrEquals:
                    if (double.TryParse(left, out temp) && double.TryParse(right, out temp)) {
                        bResult = Convert.ToDouble(left) >= Convert.ToDouble(right);
                        break;
                    }
                    bResult = String.Compare(left, right) >= 0;
                    break;
                case ConditionComparisonType.LessThan:
                    if (double.TryParse(left, out temp) && double.TryParse(right, out temp)) {
                        bResult = Convert.ToDouble(left) < Convert.ToDouble(right);
                        break;
                    }
                    bResult = String.Compare(left, right) < 0;
                    break;
                case ConditionComparisonType.LessThanOrEquals:
                    if (double.TryParse(left, out temp) && double.TryParse(right, out temp)) {
                        bResult = Convert.ToDouble(left) <= Convert.ToDouble(right);
                        break;
                    }
                    bResult = String.Compare(left, right) <= 0;
                    break;
                case ConditionComparisonType.IsEmpty:
                    // Only Left is tested, after token replacement, and Right is ignored, so
                    // "${Missing}" with no such token counts as empty.
                    bResult = left.Length == 0;
                    break;
                default:
                    throw new NotImplementedException("Condition Comparison Type: " + this.ComparisonType.ToString() + " not supported.");
            }
            
            // Not inverts whichever comparison ran, so Not with IsEmpty holds when Left has text.
            if (this.Not) {
                bResult = !bResult;
            }

            return bResult;
        }

        /// <summary>
        /// Renders text like "a -NotEquals b". Right is left out for IsEmpty.
        /// </summary>
        public override string ToString() {
            // With Not set, ComparisonType Equals, Left "${A}" and Right "B" this gives "${A}
            // -NotEquals B". For IsEmpty it ends after the operator and its trailing space, as in
            // "${A} -IsEmpty ".
            string sb = "";
            string op = ComparisonType.ToString();
            if (Not) {
                op = "Not" + op;
            }

            op = "-" + op;

            sb += Left;
            sb += " " + op + " ";
            if (ComparisonType != ConditionComparisonType.IsEmpty) {
                sb += Right;
            }
            return sb;
        }
    }
}
