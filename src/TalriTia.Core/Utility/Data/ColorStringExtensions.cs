using System.Drawing;

namespace TalriTia.Core.Utility.Data
{
    public static class ColorStringExtensions
    {
        /// <summary>
        /// Reads "r,g,b" or "a,r,g,b" (each 0 to 255); anything else gives defaultValue.
        /// </summary>
        public static Color GetColorFromRGB( this string value, Color defaultValue )
        {
            if ( string.IsNullOrEmpty( value ) )
                return defaultValue;

            string[] parts = value.Split( ',' );
            if ( parts.Length != 3 && parts.Length != 4 )
                return defaultValue;

            int[] c = new int[ parts.Length ];
            for ( int i = 0; i < parts.Length; i++ )
            {
                if ( !int.TryParse( parts[ i ].Trim( ), out c[ i ] ) || c[ i ] < 0 || c[ i ] > 255 )
                    return defaultValue;
            }
            return parts.Length == 3 ? Color.FromArgb( c[ 0 ], c[ 1 ], c[ 2 ] ) : Color.FromArgb( c[ 0 ], c[ 1 ], c[ 2 ], c[ 3 ] );
        }

        /// <summary>
        /// Looks up a known colour name such as "Navy"; an unknown name gives defaultValue.
        /// </summary>
        public static Color GetColorFromName( this string value, Color defaultValue )
        {
            if ( string.IsNullOrEmpty( value ) )
                return defaultValue;

            Color color = Color.FromName( value.Trim( ) );
            return color.IsKnownColor ? color : defaultValue;
        }
    }
}
