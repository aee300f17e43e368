/*
 * Checks method arguments, throwing ArgumentNullException or ArgumentException carrying the
 * parameter name.
 */
using System;

namespace TalriTia.Core
{
    /// <summary>
    /// Argument checks that throw the matching ArgumentException.
    /// </summary>
    public static class Guard
    {
        public static void ArgumentNotNull( object argumentValue, string argumentName )
        {
            if ( argumentValue == null )
                throw new ArgumentNullException( argumentName );
        }

        public static void ArgumentNotNullOrEmptyString( string argumentValue, string argumentName )
        {
            // The null check comes first, so a null string gives ArgumentNullException. A string
            // of only spaces passes.
            ArgumentNotNull( argumentValue, argumentName );
            if ( argumentValue.Length == 0 )
                throw new ArgumentException( "The string must not be empty.", argumentName );
        }
    }
}
