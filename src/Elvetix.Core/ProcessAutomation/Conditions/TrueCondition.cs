/*
 * Constant condition written as "true" for display and serialization; Deserialize accepts only
 * that name, in any case, and ignores any arguments.
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Conditions
{
    public class TrueCondition : Condition
    {
        public override string ToString()
        {
            return "true";
        }

        public override string Serialize()
        {
            return "true";
        }

        public override bool Deserialize(string conditionName, params string[] args)
        {
            if (string.Equals(conditionName, "true", StringComparison.OrdinalIgnoreCase))
            {
                return true;
            }
            return false;
        }
    }
}
