using System.IO;

namespace TalriTia.Core.IO
{
    public static class StreamHelper
    {
        /// <summary>
        /// Copies inStream from its current position to its end into outStream, bufferSize bytes at
        /// a time. Neither stream is closed.
        /// </summary>
        public static void WriteToStream( Stream inStream, Stream outStream, int bufferSize )
        {
            byte[] buffer = new byte[ bufferSize ];
            int read;
            while ( ( read = inStream.Read( buffer, 0, buffer.Length ) ) > 0 )
                outStream.Write( buffer, 0, read );
        }
    }
}
