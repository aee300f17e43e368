/*
 * Runs FtpClient against a pyftpdlib server started as a child process on a free loopback port.
 * The server is rooted in a temp folder with write access for one user. The test uploads a file
 * and checks it on disk, lists the root, and downloads the file twice. It then checks
 * listing-style detection on fixed lines. The finally block kills the server and deletes both temp
 * folders.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using TalriTia.Core.Net;
using Xunit;

namespace Elvetix.Tests.TalriTiaCore
{
    public class FtpClientTests
    {
        // Debian package python3-pyftpdlib serves FTP through Debian's own python3.
        private const string Python = "/usr/bin/python3";

        [Fact]
        public void UploadsListsAndDownloadsAgainstLocalFtpServer()
        {
            // The server root and the client-side folder are kept separate, so each transfer can
            // be checked through the file system on the other side.
            string root = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "talritia-ftp-" + Guid.NewGuid())).FullName;
            string local = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "talritia-ftp-local-" + Guid.NewGuid())).FullName;
            Directory.CreateDirectory(Path.Combine(root, "docs"));
            int port = FreePort();
            Process server = StartServer(root, port);
            try
            {
                var client = new FtpClient("ftp://127.0.0.1:" + port, "tester", "secret");

                string upload = Path.Combine(local, "report.bin");
                // 30000 bytes of i*7 truncated to a byte form a non-text pattern, so a transfer
                // that altered any byte would fail the comparison.
                byte[] data = Enumerable.Range(0, 30000).Select(i => (byte)(i * 7)).ToArray();
                File.WriteAllBytes(upload, data);
                // The remote target is a folder path ending in a slash, and the file keeps its
                // local name inside it.
                client.UploadFile(upload, "docs/");
                Assert.Equal(data, File.ReadAllBytes(Path.Combine(root, "docs", "report.bin")));

                // This file is written straight into the server root, so the next listing has to
                // pick it up.
                File.WriteAllText(Path.Combine(root, "hello.txt"), "hello ftp");
                // An empty path lists the root folder the user logs into.
                FtpFileStruct[] listing = client.GetDirectoryListing("");
                Assert.Equal(new[] { "docs", "hello.txt" }, listing.Select(f => f.Name).OrderBy(n => n).ToArray());
                Assert.True(listing.Single(f => f.Name == "docs").IsDirectory);
                FtpFileStruct hello = listing.Single(f => f.Name == "hello.txt");
                Assert.False(hello.IsDirectory);
                // Flags keep the Unix-style permission text from the listing line.
                Assert.StartsWith("-rw", hello.Flags);
                Assert.Equal(DateTime.Today.Year, hello.CreateTime.Year);

                string download = Path.Combine(local, "copy.bin");
                client.DownloadFile("docs/report.bin", download);
                Assert.Equal(data, File.ReadAllBytes(download));
                // The target is first overwritten with a longer file. Getting exactly the original
                // bytes back shows that the download replaces the whole file and leaves no old
                // tail.
                File.WriteAllBytes(download, new byte[data.Length + 5000]);
                client.DownloadFile("docs/report.bin", download);
                Assert.Equal(data, File.ReadAllBytes(download));

                // The blank line is skipped, and a line with date, time and <DIR> is read as
                // Windows style. A lone total line matches no style.
                Assert.Equal(FileListStyle.WindowsStyle, FtpClient.GuessFileListStyle(new[] { "", "12-31-20  11:05AM       <DIR>          docs" }));
                Assert.Equal(FileListStyle.Unknown, FtpClient.GuessFileListStyle(new[] { "total 0" }));
            }
            finally
            {
                // The server may already have exited, so it is killed only if still running, then
                // given up to five seconds to exit.
                if (!server.HasExited) server.Kill();
                server.WaitForExit(5000);
                Directory.Delete(root, true);
                Directory.Delete(local, true);
            }
        }

        private static Process StartServer(string root, int port)
        {
            if (!File.Exists(Python))
                throw new InvalidOperationException(Python + " is missing: install the Debian package python3-pyftpdlib.");
            // -i binds the server to loopback, -p sets the port, -w grants write permission, -d
            // sets the root folder, and -u and -P set the single user.
            var info = new ProcessStartInfo(Python, $"-m pyftpdlib -i 127.0.0.1 -p {port} -w -d \"{root}\" -u tester -P secret")
            {
                UseShellExecute = false,
                RedirectStandardError = true,
                RedirectStandardOutput = true
            };
            Process server = Process.Start(info);
            // Both redirected streams are read asynchronously, so a full pipe cannot stall the
            // server.
            server.BeginErrorReadLine();
            server.BeginOutputReadLine();
            // Polls up to 100 times, 100 ms apart (about ten seconds), until a TCP connection
            // succeeds. A process that has already exited fails at once with its exit code.
            for (int i = 0; i < 100; i++)
            {
                if (server.HasExited)
                    throw new InvalidOperationException("The FTP server exited (code " + server.ExitCode + "); is python3-pyftpdlib installed?");
                try
                {
                    using (new TcpClient("127.0.0.1", port)) return server;
                }
                catch (SocketException) { Thread.Sleep(100); }
            }
            server.Kill();
            throw new TimeoutException("The FTP server did not start on port " + port);
        }

        /// <summary>
        /// Port 0 lets the operating system choose a free loopback port. The port is released
        /// straight away so the server can bind it.
        /// </summary>
        internal static int FreePort()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }
    }
}
