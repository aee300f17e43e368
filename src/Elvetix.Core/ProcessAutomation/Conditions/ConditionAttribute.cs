/*
 * Marks a condition class with a display name and the expression names the parser accepts for it,
 * and reads that mark back from a type.
 */
using System;
using System.Linq;

namespace Elvetix.Core.ProcessAutomation.Conditions
{
    [AttributeUsage(AttributeTargets.Class , AllowMultiple = false)]
    public class ConditionAttribute : Attribute
    {
        public ConditionAttribute(string name)
        {
            Name = name;
        }

        public string Name { get; set; }
        public string[] ExpressionNames { get; set; }

        public bool IsValidExpressionName(string expressionName)
        {
            // Names match ignoring case; with none listed nothing matches, so the parser passes
            // over the type.
            if (ExpressionNames == null || ExpressionNames.Length == 0)
                return false;

            return ExpressionNames.Contains(expressionName, StringComparer.OrdinalIgnoreCase);
        }

        public static ConditionAttribute GetAttribute(Type t)
        {
            // inherit is false, so only an attribute declared on t itself counts, and
            // AllowMultiple keeps it to one.
            ConditionAttribute[] attributes = (ConditionAttribute[])t.GetCustomAttributes(typeof(ConditionAttribute), false);
            if (attributes == null || attributes.Length == 0)
            {
                return null;
            }
            return attributes[0];
        }
    }
}
