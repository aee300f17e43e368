using System;
using System.Text;

namespace TalriTia
{
    public static class DoubleExtensions
    {
        /// <summary>
        /// Converts to int, rounding to the nearest integer (halves to even).
        /// </summary>
        public static int ToInt( this double value )
        {
            return Convert.ToInt32( value );
        }
    }

    public static class ExceptionExtensions
    {
        /// <summary>
        /// Appends type, message and stack trace of the exception and of each inner exception.
        /// </summary>
        public static void WriteExceptionDetails( this Exception exception, StringBuilder sb )
        {
            for ( Exception e = exception; e != null; e = e.InnerException )
            {
                if ( e != exception )
                    sb.AppendLine( "---- Inner exception ----" );
                sb.AppendLine( e.GetType( ).FullName + ": " + e.Message );
                if ( e.StackTrace != null )
                    sb.AppendLine( e.StackTrace );
            }
        }
    }
}
