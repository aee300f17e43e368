/*
 * Type relationship checks: IsDerivativeOf walks the base-class chain one level per recursive call
 * until it meets typeToCompare or a type without a base, not looking at interfaces;
 * ImplementsInterface matches an interface by its simple name only; IsNullableType detects closed
 * Nullable<T> types.
 */
using System;

namespace Elvetix.Core.Utilities
{
    public static class TypeEx
    {
        public static bool IsDerivativeOf(Type t, Type typeToCompare)
        {
            if (t == null)
            {
                throw new NullReferenceException();
            }

            if (t == typeToCompare)
                return true;

            if (t.BaseType == null)
                return false;

            if (t.BaseType == typeToCompare)
                return true;

            return IsDerivativeOf(t.BaseType, typeToCompare);
        }


        public static bool ImplementsInterface(Type t, Type interfaceToLookFor)
        {
            if (!interfaceToLookFor.IsInterface)
            {
                throw new ArgumentException("This must be an interface", "interfaceToLookFor");
            }

            return t.GetInterface(interfaceToLookFor.Name) != null;
        }


        public static bool IsNullableType(this Type t)
        {
            return t.IsGenericType && t.GetGenericTypeDefinition() == typeof(Nullable<>);
        }
    }
}
