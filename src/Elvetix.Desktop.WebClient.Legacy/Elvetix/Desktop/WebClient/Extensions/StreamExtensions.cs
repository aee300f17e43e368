using System.IO;

namespace Elvetix.Desktop.WebClient.Extensions
{
    public static class StreamExtensions
    {
        /// <summary>
        /// Reads the bytes from source and writes them to destination.
        /// </summary>        
        public static void CopyTo(this Stream stream, Stream destination)
        {
            // The buffer holds 4096 bytes. Copying runs until Read returns zero, so the stream is
            // consumed from its current position to the end.
            byte[] buffer = new byte[0x1000];
            int read;
            while ((read = stream.Read(buffer, 0, buffer.Length)) > 0)
            {
                destination.Write(buffer, 0, read);
            }
        }
    }
}
