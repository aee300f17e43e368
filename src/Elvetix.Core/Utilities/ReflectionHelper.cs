/*
 * Reflection queries over an assembly: listing its types, filtering them by assignability and
 * namespace or by an attribute, and reading custom attributes from an object's type or from the
 * enum field declaring an enum value. Each assembly query starts from Assembly.GetTypes, so public
 * and non-public types alike are considered.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.ComponentModel;
using System.Collections;

namespace Elvetix.Core.Utilities
{
    public static class ReflectionHelper
    {
        public static List<Type> GetAllTypes(Assembly assembly)
        {
            return new List<Type>(assembly.GetTypes());
        }

        /// <summary>
        /// This will retrieve all the types in a given assembly
        /// that have a particular base type.
        /// </summary>
        /// <param name="assembly"></param>
        /// <param name="typeToMatch"></param>
        /// <returns></returns>
        public static List<Type> GetMatchingTypes(Assembly assembly, Type typeToMatch)
        {
            return GetMatchingTypes(assembly, typeToMatch, null);
        }
        
        /// <summary>
        /// This will retrieve all the types in a given assembly
        /// that have a particular base type and are of a particular namespace.
        /// </summary>
        /// <param name="assembly"></param>
        /// <param name="typeToMatch"></param>
        /// <param name="ns"></param>
        /// <returns></returns>
        public static List<Type> GetMatchingTypes(Assembly assembly, Type typeToMatch, string ns)
        {
                Type[] matches = assembly.GetTypes();

                List<Type> l = new List<Type>();

                foreach (Type match in matches)
                {
                    // A null or empty ns turns the namespace filter off; otherwise the namespace
                    // must match exactly and case-sensitively, so child namespaces are left out.
                    if (!string.IsNullOrEmpty(ns) && !string.Equals(match.Namespace, ns))
                        continue;

                    // IsAssignableFrom also accepts typeToMatch itself, abstract types and
                    // interfaces deriving from it, so all of these can appear in the result.
                    if (!typeToMatch.IsAssignableFrom(match))
                        continue;
                    
                    l.Add(match);
                }

            return l;
        }

        /// <summary>
        /// Returns the simple names of every type, not only classes, whose namespace equals ns
        /// exactly; a null ns picks types declared outside any namespace, and nested types are
        /// included under their outer type's namespace.
        /// </summary>
        public static List<string> GetAllClasses(Assembly assembly, string ns)
        {
            List<string> matches = new List<string>();

            List<string> values = new List<string>();

            // Loop through all types in assembly picking out the ones that match our namespace
            foreach (Type type in assembly.GetTypes())
            {
                if (type.Namespace == ns)
                    matches.Add(type.Name);
            }

            foreach (string match in matches)
                values.Add(match);

            return values;
        }

        public static PropertyInfo[] GetPropertiesDifferentFromDefaultValue(object obj)
        {
            PropertyInfo[] propertyInfoList = obj.GetType().GetProperties(BindingFlags.Instance |
                                                                          BindingFlags.Public |
                                                                          BindingFlags.GetProperty |
                                                                          BindingFlags.SetProperty);

            foreach (PropertyInfo pInfo in propertyInfoList)
            {
                object[] values = pInfo.GetCustomAttributes(typeof(DefaultValueAttribute), true);

                if (values == null || values.Length == 0)
                    continue;
            }

            return null;
        }

        /// <summary>
        /// For an enum value the attributes come from the public static field whose value equals
        /// it; for anything else from the runtime type, inherited attributes included. An enum
        /// value with no declaring field, such as a combination of flags, yields null, while a
        /// match without attributes yields an empty array.
        /// </summary>
        public static T[] GetAttributes<T>(object value)
        {
            Type t = value.GetType();

            object[] items = null;

            if (t.IsEnum)
            {
                FieldInfo[] info = t.GetFields(BindingFlags.Static | BindingFlags.Public | BindingFlags.GetField);

                foreach (FieldInfo item in info)
                {
                    if (object.Equals(item.GetValue(null), value))
                    {
                        items = item.GetCustomAttributes(typeof(T), true);
                        break;
                    }
                }
            }
            else
            {
                items = t.GetCustomAttributes(typeof(T), true);
            }

            if (items != null && items.Length >= 0)
            {
                T[] attributes = new T[items.Length];

                for (int i = 0; i < items.Length; ++i)
                {
                    attributes[i] = (T)items[i];
                }

                return attributes;
            }

            return null;
        }

        /// <summary>
        /// Lazy iterator: GetTypes runs only when enumeration starts, and attributes inherited from
        /// base types count.
        /// </summary>
        public static IEnumerable<Type> GetTypesWithAttribute<T>(Assembly assembly) where T : System.Attribute 
        {
            foreach (Type type in assembly.GetTypes())
            {
                if (type.GetCustomAttributes(typeof(T), true).Length > 0)
                {
                    yield return type;
                }
            }
        }
    }
}
