/*
 * Wraps a TextWriter so that text passes through an ITextEncoder on its way out. Each Write
 * override here funnels into Write(string, bool). That method encodes only when asked, when
 * SuppressEncoding is off and when an encoder exists, then forwards to the underlying writer.
 */
using System.Diagnostics.CodeAnalysis;
using System.IO;
using System.Text;
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2
{
    internal class EncodedTextWriter : TextWriter
    {
        private readonly TextWriter _underlyingWriter;
        private readonly ITextEncoder _encoder;

        public bool SuppressEncoding { get; set; }

        public EncodedTextWriter([NotNull] TextWriter writer, [NotNull] ITextEncoder encoder)
        {
            _underlyingWriter = writer;
            _encoder = encoder;
        }

        /// <summary>
        /// Returns the writer itself when it already is an EncodedTextWriter and ignores the
        /// encoder argument, so wrappers never nest.
        /// </summary>
        public static EncodedTextWriter From([NotNull] TextWriter writer, [NotNull] ITextEncoder encoder)
        {
            return writer as EncodedTextWriter ??
                   new EncodedTextWriter(writer, encoder);
        }

        public void Write(string value, bool encode)
        {
            // If needed, encode value
            if (encode && 
                !SuppressEncoding && 
                _encoder != null)
            {
                value = _encoder.Encode(value);
            }

            _underlyingWriter.Write(value);
        }
        public override void Write(string value)
        {
            Write(value, encode: true);
        }

        /// <summary>
        /// Single characters are encoded too: with HtmlEncoder, '&lt;' comes out as "&amp;lt;".
        /// </summary>
        public override void Write(char value)
        {
            Write(value.ToString(), encode: true);
        }

        public override void Write(object value)
        {
            if (value == null)
            {
                // Silently ignore NULL writes.
                return;
            }

            // ISafeString values are written raw; every other object's ToString is encoded.
            bool encode = !(value is ISafeString);
            Write(value.ToString(), encode);
        }

        public TextWriter UnderlyingWriter
        {
            get { return _underlyingWriter; }
        }

        public override Encoding Encoding
        {
            get { return _underlyingWriter.Encoding; }
        }
    }
}
