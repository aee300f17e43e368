using System.IO;
using System.Text;

namespace TalriTia.Core.IO
{
    /// <summary>
    /// A StringWriter that reports the given encoding, so that an XmlWriter over it declares that
    /// encoding instead of UTF-16.
    /// </summary>
    public class StringWriterWithEncoding : StringWriter
    {
        private readonly Encoding _encoding;

        public StringWriterWithEncoding( Encoding encoding )
        {
            _encoding = encoding;
        }

        public override Encoding Encoding
        {
            get { return _encoding; }
        }
    }
}
