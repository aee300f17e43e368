/*
 * Unit tests for a set of stand-alone helpers: symmetric encryption and MD5 hashing, path macro
 * expansion, regex group listing, reading an RSS file and rendering it through text templates, and
 * IPv4 address and port checks. Each test calls the helpers or a freshly built instance directly
 * and compares the results with literal expected values, so the tests share no state. Only the RSS
 * test touches the disk, through a temporary file it deletes itself.
 */
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using TalriTia.Core.Net;
using TalriTia.Core.Security.Cryptography;
using TalriTia.Core.Text;
using TalriTia.Core.Utils;
using TalriTia.Core.Web.RssReader;
using Xunit;

namespace Elvetix.Tests.TalriTiaCore
{
    public class UtilityTests
    {
        [Fact]
        public void CryptoHelperEncryptsAndDecryptsRoundTrip()
        {
            byte[] key = CryptoHelper.CreateSymmetricKey("AES", 256);
            // The input is 5014 bytes, so the ciphertext spans over three hundred 16-byte AES
            // blocks rather than one.
            byte[] plain = Encoding.UTF8.GetBytes(new string('x', 5000) + "end of message");
            // A null IV passed by reference asks the helper to create one; the NotNull check below
            // confirms it was written back, and that array is needed to decrypt.
            byte[] iv = null;

            Stream encrypted = CryptoHelper.EncryptSymmetricToStream(new MemoryStream(plain), "AES", key, ref iv);
            var cipherStream = new MemoryStream();
            encrypted.CopyTo(cipherStream);
            byte[] cipher = cipherStream.ToArray();
            Assert.NotNull(iv);
            Assert.NotEqual(plain, cipher);

            var decrypted = new MemoryStream();
            CryptoHelper.DecryptSymmetricToStream(new MemoryStream(cipher), "AES", key, iv).CopyTo(decrypted);
            Assert.Equal(plain, decrypted.ToArray());

            byte[] givenIV = (byte[])iv.Clone();
            // Flipping every bit of the first byte makes the supplied IV differ from the generated
            // one, so a helper that ignored a given IV would fail the decryption check below.
            givenIV[0] ^= 0xFF;
            byte[] passedIV = givenIV;
            var cipherWithGivenIV = new MemoryStream();
            CryptoHelper.EncryptSymmetricToStream(new MemoryStream(plain), "AES", key, ref passedIV).CopyTo(cipherWithGivenIV);
            var decryptedWithGivenIV = new MemoryStream();
            CryptoHelper.DecryptSymmetricToStream(new MemoryStream(cipherWithGivenIV.ToArray()), "AES", key, givenIV).CopyTo(decryptedWithGivenIV);
            Assert.Equal(plain, decryptedWithGivenIV.ToArray());
            // The hash comes back as 32 uppercase hex digits, the 16 MD5 bytes.
            Assert.Equal("900150983CD24FB0D6963F7D28E17F72", CryptoHelper.GenerateMD5("abc"));
            // The inputs differ only in one accented character; an encoding that maps both to the
            // same byte, as ASCII does with its '?' replacement, would make the hashes equal.
            Assert.NotEqual(CryptoHelper.GenerateMD5("caf\u00e9"), CryptoHelper.GenerateMD5("caf\u00e8"));
        }

        [Fact]
        public void PathMacroExpanderExpandsMacros()
        {
            var macros = new Dictionary<string, string> { { "APP_DIR", @"C:\Program Files\MyApp\" }, { "USER", "bob" } };
            // The macro value already ends in a backslash, so the text after the macro is appended
            // with no separator added.
            Assert.Equal(@"C:\Program Files\MyApp\Settings.ini", PathMacroExpander.ExpandPath(@"%APP_DIR%Settings.ini", macros, true));
            // Here the macro's trailing backslash meets a literal one, and the expected path holds
            // a single backslash, so the doubled separator must be collapsed.
            Assert.Equal(@"C:\Program Files\MyApp\bob\a.txt", PathMacroExpander.ExpandPath(@"%APP_DIR%\%USER%\a.txt", macros, true));
        }

        [Fact]
        public void RegexExListsGroupNames()
        {
            const string pattern = @"(?<year>\d{4})-(?<month>\d\d)";
            // By default the implicit whole-match group "0" comes first, followed by the named
            // groups in pattern order.
            Assert.Equal(new[] { "0", "year", "month" }, RegexEx.GetGroupNames(pattern));
            Assert.Equal(new[] { "year", "month" }, RegexEx.GetGroupNames(pattern, false));
            // With no named groups and group 0 excluded, the result is null rather than an empty
            // array.
            Assert.Null(RegexEx.GetGroupNames("abc", false));
        }

        [Fact]
        public void RssReaderAndHtmlMakerRenderAFeedFile()
        {
            // A GUID in the name keeps the temporary file unique, and the finally block deletes it
            // even when an assertion fails.
            string file = Path.Combine(Path.GetTempPath(), "talritia-feed-" + System.Guid.NewGuid() + ".xml");
            File.WriteAllText(file,
                "<?xml version=\"1.0\"?><rss version=\"2.0\"><channel><title>News</title><link>http://example.org/</link>" +
                "<description>Latest</description><language>en</language>" +
                "<item><title>First</title><link>http://example.org/1</link><author>ann</author></item>" +
                "<item><title>Second</title><link>http://example.org/2</link><author>bob</author></item>" +
                "<item><title>Third</title><link>http://example.org/3</link></item></channel></rss>");
            try
            {
                RssFeed feed = new RssReader().GetFeed(file);
                // All three items are read; the limit applies only when rendering.
                Assert.Equal(3, feed.Items.Count);

                // With MaxItems at 2, the third item is left out of the HTML, as the expected
                // string shows.
                var maker = new RssHtmlMaker { MaxItems = 2 };
                // Channel fields fill the outer template and the rendered items go in at %Items%;
                // each item is the two item templates joined, giving link and title, then author
                // and closing tag.
                string html = maker.GetHtmlContents(feed, "<h1>%Title%</h1><p>%Description% (%Language%)</p><ul>%Items%</ul>",
                    "<li><a href=\"%Link%\">%Title%</a>", " by %Author%</li>");
                Assert.Equal("<h1>News</h1><p>Latest (en)</p><ul>" +
                    "<li><a href=\"http://example.org/1\">First</a> by ann</li>" +
                    "<li><a href=\"http://example.org/2\">Second</a> by bob</li></ul>", html);
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void IPHelperClassifiesAddresses()
        {
            Assert.True(IPHelper.IsValidIPv4("192.168.1.10"));
            // An octet above 255 is rejected, and three octets are not a full address.
            Assert.False(IPHelper.IsValidIPv4("256.1.1.1"));
            Assert.False(IPHelper.IsValidIPv4("10.0.0"));
            // 169.254.x.x is the self-assigned link-local range; 169.253 just below it falls
            // outside.
            Assert.True(IPHelper.IsAutomaticPrivateIPAddress("169.254.3.4"));
            Assert.False(IPHelper.IsAutomaticPrivateIPAddress("169.253.3.4"));
            // Port 0 is refused, while 65535, the highest 16-bit value, is accepted.
            Assert.False(IPHelper.IsValidPortNumber(0));
            Assert.True(IPHelper.IsValidPortNumber(65535));
            // Both the IPAddress and the string overloads are checked; the string is an address
            // not expected on the test machine.
            Assert.True(IPHelper.IsLocalIpAddress(IPAddress.Loopback));
            Assert.False(IPHelper.IsLocalIpAddress("192.0.2.55"));
            // Self-assigned 169.254 addresses are kept out of the local address list.
            Assert.DoesNotContain(IPHelper.GetLocalIPAddresses(), a => a.ToString().StartsWith("169.254."));
        }
    }
}
