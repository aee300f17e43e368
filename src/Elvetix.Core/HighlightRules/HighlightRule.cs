using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace Elvetix.Core.HighlightRules
{
    /// <summary>
    /// Provides a structure to store parameters to highlight objects.
    /// </summary>
    public class HighlightRule : ICloneable
    {
        private ConditionCollection _conditions;

        /// <summary>
        /// Conditions is created here and cannot be replaced afterwards; Appearance starts null.
        /// </summary>
        public HighlightRule()
        {
            _conditions = new ConditionCollection();
        }

        public HighlightRule(
            HighlightRule rule)
        {
            // Conditions and appearance are both copied deeply. A null Appearance stays null.
            _conditions = new ConditionCollection(rule.Conditions);
            if (rule.Appearance != null)
            {
                Appearance = new HighlightAppearance(rule.Appearance);
            }
        }

        /// <summary>
        /// Gets the collection of <c>Condition</c> items that will describe this highlight rule.
        /// </summary>
        public ConditionCollection Conditions
        {
            get { return _conditions; }
        }

        /// <summary>
        /// Gets or sets the <c>HighlightAppearanceSetting</c> parameters for this highlight rule.
        /// </summary>
        public HighlightAppearance Appearance { get; set; }

        /// <summary>
        /// Determines whether or not the specified input matches this highlight rule.
        /// </summary>
        /// <param name="input">The input to test against the rule's collection of <see cref="Condition"/> items.</param>
        /// <returns></returns>
        public bool IsMatch(Dictionary<string, string> input)
        {
            // A rule with no conditions matches every input.
            return Conditions.IsMatch(input);
        }

        public object Clone()
        {
            return new HighlightRule(this);
        }
    }
}
