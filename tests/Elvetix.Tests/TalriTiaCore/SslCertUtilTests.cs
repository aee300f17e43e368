/*
 * Creates a self-signed certificate with the openssl command-line tool and serves it from a
 * one-shot TLS listener on a loopback port. SslCertUtil is then pointed at that port. The listener
 * task accepts one connection and completes the server side of the handshake. SslCertUtil has to
 * raise its events and write the certificate file plus an XML description under the target folder.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using TalriTia.Core.Web;
using Xunit;

namespace Elvetix.Tests.TalriTiaCore
{
    public class SslCertUtilTests
    {
        [Fact]
        public void GetCertificatesSavesTheCertificatesOfALocalTlsListener()
        {
            string dir = Path.Combine(Path.GetTempPath(), "talritia-ssl-" + Guid.NewGuid());
            Directory.CreateDirectory(dir);
            X509Certificate2 serverCert = CreateSelfSignedCertificate(dir);

            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            // The task accepts exactly one client and ends after the handshake, so the Wait below
            // succeeds only once SslCertUtil has connected.
            Task server = Task.Run(() =>
            {
                using (TcpClient tcp = listener.AcceptTcpClient())
                using (var ssl = new SslStream(tcp.GetStream()))
                {
                    ssl.AuthenticateAsServer(serverCert);
                }
            });
            try
            {
                string saveTo = Path.Combine(dir, "certs");
                var util = new SslCertUtil("localhost", port);
                var retrieved = new List<CertificateType>();
                bool allDone = false;
                // A self-signed certificate is its own root, so Root is the only type expected
                // among the retrieved certificates.
                util.CertificateRetrieved += (s, cert, type) => retrieved.Add(type);
                util.AllCertificatesDownloaded += (s, e) => allDone = true;

                util.GetCertificates(saveTo);

                Assert.True(server.Wait(10000));
                Assert.True(allDone);
                Assert.Equal(new[] { CertificateType.Root }, retrieved.ToArray());
                // RootCertIssuedTo carries the common name set in openssl's -subj argument.
                Assert.Equal("talritia-test", util.RootCertIssuedTo);
                // The certificate is saved in a folder named after the host, holding the
                // certificate's raw bytes.
                Assert.Equal(serverCert.RawData, File.ReadAllBytes(Path.Combine(saveTo, "localhost", "root.cer")));
                // The _setup.xml file in the top folder names the type ROOT and holds both the
                // thumbprint and the base64 certificate.
                string xml = File.ReadAllText(Path.Combine(saveTo, "_setup.xml"));
                Assert.Contains("type=\"ROOT\"", xml);
                Assert.Contains(serverCert.Thumbprint, xml);
                Assert.Contains(Convert.ToBase64String(serverCert.RawData), xml);
            }
            finally
            {
                // Stopping the listener frees the port even if no client ever connected.
                listener.Stop();
                Directory.Delete(dir, true);
            }
        }

        private static X509Certificate2 CreateSelfSignedCertificate(string dir)
        {
            string key = Path.Combine(dir, "key.pem"), crt = Path.Combine(dir, "crt.pem"), pfx = Path.Combine(dir, "cert.pfx");
            // Makes a 2048-bit RSA key with no passphrase (-nodes) and a certificate for
            // CN=talritia-test that is valid for two days.
            Run("req -x509 -newkey rsa:2048 -nodes -days 2 -subj /CN=talritia-test -keyout \"" + key + "\" -out \"" + crt + "\"");
            // Packs the key and certificate into a PFX with password test, using SHA1 and 3DES for
            // the key, the certificate and the MAC.
            Run("pkcs12 -export -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 -passout pass:test -inkey \"" + key + "\" -in \"" + crt + "\" -out \"" + pfx + "\"");
            // Loading from the PFX yields a certificate with its private key, which
            // AuthenticateAsServer needs.
            return new X509Certificate2(pfx, "test");
        }

        private static void Run(string args)
        {
            // Only stderr is redirected, and it is read to the end before waiting. A non-zero exit
            // code raises an exception carrying that error text.
            var info = new ProcessStartInfo("openssl", args) { UseShellExecute = false, RedirectStandardError = true };
            using (Process p = Process.Start(info))
            {
                string err = p.StandardError.ReadToEnd();
                p.WaitForExit();
                if (p.ExitCode != 0) throw new InvalidOperationException("openssl " + args + " failed: " + err);
            }
        }
    }
}
