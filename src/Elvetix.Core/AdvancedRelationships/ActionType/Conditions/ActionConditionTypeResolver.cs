/*
 * Maps a serialized condition's data to its concrete type by looking up the ".name" entry among
 * the types that match ActionCondition in its own assembly and namespace.
 */
using Elvetix.Core.ObjectSerializer;
using Elvetix.Core.Utilities;
using System;
using System.Collections.Generic;
using System.Reflection;

namespace Elvetix.Core.AdvancedRelationships.ActionType.Conditions
{
    public class ActionConditionTypeResolver : IObjectTypeResolver
    {
        public Type GetObjectType(int version, string path, IDictionary<string, object> data) {
            Type parent = typeof(ActionCondition);
            List<Type> types = ReflectionHelper.GetMatchingTypes(parent.Assembly, parent, parent.Namespace);

            if (!data.ContainsKey(".name")) {
                return null;
            }

            // The value must be a string or null, or the cast throws.
            string name = (string)data[".name"];
            return ObjectHelper.GetSerializableObject(types, name);
        }
    }
}
