/*
 * Constant condition written as "false" for display and serialization; Deserialize accepts only
 * that name, in any case, and ignores any arguments.
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Conditions
{
    public class FalseCondition : Condition
    {
        public override string ToString()
        {
            return "false";
        }

        public override string Serialize()
        {
            return "false";
        }

        public override bool Deserialize(string conditionName, params string[] args)
        {
            if (string.Equals(conditionName, "false", StringComparison.OrdinalIgnoreCase))
            {
                return true;
            }
            return false;
        }
    }
}
