/*
 * Reads the server.cer resource embedded in ZenneRixCerts' namespace into a byte array and builds
 * an X509Certificate2 from it, repeating the read and returning a new certificate on every get.
 */
#region Using

using System.IO;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;

#endregion


namespace Elvetix.Wcf.Client.Certificates
{
    public static class ZenneRixCerts
    {
        #region Certificates

        /// <summary>
        /// Gets the public certificate to use for all communication
        /// </summary>
        public static X509Certificate2 DefaultServerPublicCertificate
        {
            get
            {
                byte[] pubCertBuffer;

                // Retrieve the public key
                using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(typeof(ZenneRixCerts), "server.cer"))
                {
                    // The buffer is sized to the stream's full length so the whole certificate
                    // file fits in one array.
                    pubCertBuffer = new byte[stream.Length];
                    stream.Read(pubCertBuffer, 0, pubCertBuffer.Length);
                }

                return new X509Certificate2(pubCertBuffer);
            }
        }

        #endregion // Certificates
    }
}
