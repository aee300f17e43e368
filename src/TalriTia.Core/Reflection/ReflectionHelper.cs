using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;

namespace TalriTia.Core.Reflection
{
    /// <summary>
    /// Helper methods for reflection
    /// </summary>
    public static class ReflectionHelper
    {
        /// <summary>
        /// Gets all types in a specified assembly
        /// </summary>
        /// <param name="assembly">Assembly to search for types</param>
        /// <returns>A list of all types found in the assembly</returns>
        public static List<Type> GetAllTypes( Assembly assembly )
        {
            // GetTypes throws ReflectionTypeLoadException if any type cannot be loaded, for
            // example when a dependency is missing.
            return new List<Type>( assembly.GetTypes( ) );
        }

        /// <summary>
        /// Gets all types of a specified type
        /// </summary>
        /// <param name="assembly">Assembly to search types in</param>
        /// <param name="typeToMatch">Type to match</param>
        /// <returns>A list of all types that match the specified type</returns>
        public static List<Type> GetMatchingTypes( Assembly assembly, Type typeToMatch )
        {
            return GetMatchingTypes( assembly, typeToMatch, null );
        }

        /// <summary>
        /// Gets all types of a specified type
        /// </summary>
        /// <param name="assembly">Assembly to search types in</param>
        /// <param name="typeToMatch">Type to match</param>
        /// <param name="ns">Namespace to restrict the search to, or null for all namespaces</param>
        /// <returns>A list of all types that match the specified type</returns>
        public static List<Type> GetMatchingTypes( Assembly assembly, Type typeToMatch, string ns )
        {
            Type[] types = assembly.GetTypes( );
            List<Type> matchingTypes = new List<Type>( );
            foreach ( Type type in types )
            {
                // A null or empty ns means every namespace. Otherwise the namespace must match
                // exactly, so sub-namespaces are excluded.
                if ( string.IsNullOrEmpty( ns ) == true || string.Equals( type.Namespace, ns ) == true )
                {
                    // This includes typeToMatch itself, its subclasses and implementers, abstract
                    // ones included.
                    if ( typeToMatch.IsAssignableFrom( type ) == true )
                        matchingTypes.Add( type );
                }
            }
            return matchingTypes;
        }

        /// <summary>
        /// Returns the simple names of types whose namespace equals ns. Nested types report their
        /// outer type's namespace, so they are listed too. A null ns selects types in the global
        /// namespace.
        /// </summary>
        public static List<string> GetAllClasses( Assembly assembly, string ns )
        {
            List<string> typeNames = new List<string>( );
            List<string> classes = new List<string>( );

            foreach ( Type type in assembly.GetTypes( ) )
            {
                if ( type.Namespace == ns )
                    typeNames.Add( type.Name );
            }

            foreach ( string name in typeNames )
            {
                classes.Add( name );
            }

            return classes;
        }

        /// <summary>
        /// Gets properties which are different from their default value
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public static PropertyInfo[] GetPropertiesDifferentFromDefaultValue( object obj )
        {
            PropertyInfo[] properties = obj.GetType( ).GetProperties( BindingFlags.Instance | BindingFlags.GetProperty | BindingFlags.SetProperty | BindingFlags.Public );
            List<PropertyInfo> propDifferentFromDefaultValue = new List<PropertyInfo>( );
            foreach ( PropertyInfo pi in properties )
            {
                object[] attribs = pi.GetCustomAttributes( typeof( DefaultValueAttribute ), true );
                if ( attribs != null )
                {
                    if ( attribs.Length == 0 ) continue;
                }
            }
            return null;
        }

        /// <summary>
        /// Gets an array of attributes for enum value.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="value"></param>
        /// <returns></returns>
        public static T[] GetAttributes<T>( object value )
        {
            // For an enum, attributes come from the field whose value equals value, and the first
            // such field wins. For anything else they come from the value's type.
            Type type = value.GetType( );
            object[] attributes = null;

            if ( type.IsEnum == true )
            {
                foreach ( FieldInfo fi in type.GetFields( BindingFlags.Static | BindingFlags.Public | BindingFlags.GetField ) )
                    if ( Equals( fi.GetValue( null ), value ) )
                    {
                        attributes = fi.GetCustomAttributes( typeof( T ), true );
                        break;
                    }
            }
            else
                attributes = type.GetCustomAttributes( typeof( T ), true );

            // Returns null when an enum value matches no declared field, such as a combination of
            // flags. Returns an empty array when there is simply no T attribute.
            if ( attributes != null && attributes.Length >= 0 )
            {
                var specificAttributes = new T[attributes.Length];
                for ( int i = 0; i < attributes.Length; i++ )
                    specificAttributes[ i ] = (T)attributes[ i ];

                return specificAttributes;
            }
            return null;
        }

        /// <summary>
        /// This is lazy: GetTypes runs on the first enumeration, not at the call. Inherited
        /// attributes count as well.
        /// </summary>
        public static IEnumerable<Type> GetTypesWithAttribute<T>( Assembly assembly ) where T : Attribute
        {
            foreach ( Type type in assembly.GetTypes( ) )
            {
                if ( type.GetCustomAttributes( typeof( T ), true ).Length > 0 )
                    yield return type;
            }
        }
    }
}
