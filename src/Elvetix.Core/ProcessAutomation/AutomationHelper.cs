/*
 * Finds automation types by reflection and checks names. The Get methods scan the executing
 * assembly for types assignable to Action, Condition or Trigger. The single-name lookups match a
 * type's simple name case-insensitively. The Create methods build an instance of the found type or
 * return null when no name matches. The validators accept function names of the form name() and
 * variable names with at most one dot segment.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;


namespace Elvetix.Core.ProcessAutomation
{
    public static class AutomationHelper
    {
        public static IEnumerable<Type> GetActions()
        {
            // The assembly is scanned on each call, and the result includes the base type itself
            // and any abstract subclasses.
            return System.Reflection.Assembly.GetExecutingAssembly().GetTypes().Where(type => typeof(Action).IsAssignableFrom(type));
        }

        public static IEnumerable<Type> GetConditions()
        {
            return System.Reflection.Assembly.GetExecutingAssembly().GetTypes().Where(type => typeof(Condition).IsAssignableFrom(type));
        }

        public static IEnumerable<Type> GetTriggers()
        {
            return System.Reflection.Assembly.GetExecutingAssembly().GetTypes().Where(type => typeof(Trigger).IsAssignableFrom(type));
        }

        public static Type GetTrigger(string triggerType)
        {
            // Returns null when no type matches; if two types share a simple name, the first one
            // reflection returns wins.
            return GetTriggers().FirstOrDefault(type => type.Name.Equals(triggerType, StringComparison.OrdinalIgnoreCase));
        }

        public static Type GetCondition(string conditionType)
        {
            return GetConditions().FirstOrDefault(type => type.Name.Equals(conditionType, StringComparison.OrdinalIgnoreCase));
        }

        public static Type GetAction(string actionType)
        {
            return GetActions().FirstOrDefault(type => type.Name.Equals(actionType, StringComparison.OrdinalIgnoreCase));
        }

        public static Trigger CreateTrigger(string triggerType)
        {
            var type = GetTrigger(triggerType);
            if (type != null)
            {
                // Needs a public parameterless constructor; an abstract match such as Trigger
                // itself makes Activator throw.
                return (Trigger)Activator.CreateInstance(type);
            }
            return null;
        }

        public static Condition CreateCondition(string conditionType)
        {
            var type = GetCondition(conditionType);
            if (type != null)
            {
                return (Condition)Activator.CreateInstance(type);
            }
            return null;
        }

        public static Action CreateAction(string actionType)
        {
            var type = GetAction(actionType);
            if (type != null)
            {
                return (Action)Activator.CreateInstance(type);
            }
            return null;
        }

        public static bool IsValidFunctionName(string functionName)
        {
            // Null, empty and whitespace-only names are all rejected.
            if (string.IsNullOrEmpty(functionName) || string.IsNullOrEmpty(functionName.Trim()))
                return false;

            // "doWork()" and "f( )" match; "1f()", "f(x)" and "doWork" do not.
            var regex = @"^[a-zA-Z]\w*?\(\s*\)$";
            return Regex.IsMatch(functionName, regex, RegexOptions.IgnoreCase);
        }

        public static bool IsValidVariableName(string variableName)
        {
            if (string.IsNullOrEmpty(variableName) || string.IsNullOrEmpty(variableName.Trim()))
                return false;

            // One optional dotted segment: "global.total" and "x1" are valid, while "a.b.c", "_x"
            // and "total." are not.
            var regex = @"^[a-zA-Z]\w*(\.[a-zA-Z]\w*)?$";
            return Regex.IsMatch(variableName, regex, RegexOptions.IgnoreCase);
        }

        public static bool IsGlobalVariable(string variableName)
        {
            if (!IsValidVariableName(variableName)) return false;
            // The prefix check ignores case, so "GLOBAL.x" counts, but a bare "global" does not
            // because it has no dot.
            return variableName.StartsWith("global.", StringComparison.OrdinalIgnoreCase);
        }

        public static bool IsStateVariable(string variableName)
        {
            if (!IsValidVariableName(variableName)) return false;
            return variableName.StartsWith("state.", StringComparison.OrdinalIgnoreCase);
        }
    }
}
