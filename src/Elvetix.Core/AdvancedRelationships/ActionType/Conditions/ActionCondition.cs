/*
 * Base type for conditions attached to actions: Create turns JSON into a concrete condition
 * through the shared TypeResolver, and each subclass decides its outcome in Evaluate against a
 * ConditionEvaluationContext.
 */
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.Utilities;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Conditions
{
    public abstract class ActionCondition
    {
        private static IObjectTypeResolver _typeResolver;

        public abstract bool Evaluate(ConditionEvaluationContext context);

        internal AdvRelAction Owner { get; set; }

        /// <summary>
        /// Returns null for null or empty JSON; a non-null deserialized object that is not an
        /// ActionCondition makes the cast throw.
        /// </summary>
        public static ActionCondition Create(string json)
        {
            if (string.IsNullOrEmpty(json))
            {
                return null;
            }
            return (ActionCondition)JsonHelper.DeserializeJsonToOjbect(json, TypeResolver);
        }
        public static IObjectTypeResolver TypeResolver
        {
            get {
                // Built on first access and reused by every later call.
                if (_typeResolver == null) {
                    _typeResolver = new ActionConditionTypeResolver();
                }
                return _typeResolver;
            }
        }
    }
}
