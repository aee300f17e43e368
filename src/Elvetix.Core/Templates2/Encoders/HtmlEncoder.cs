/*
 * Escapes text for HTML one UTF-16 unit at a time into a StringBuilder. The double quote, the
 * ampersand and the angle brackets become named entities, and characters above 159 become decimal
 * numeric references. The rest is copied as is.
 */
using System;
using System.Globalization;
using System.Text;
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2.Encoders
{
    public class HtmlEncoder : ITextEncoder
    {
        [NotNull]
        public string Encode([CanBeNull] string text)
        {
            // Null yields an empty string, keeping the NotNull result.
            if (text == null)
            {
                return String.Empty;
            }
            var sb = new StringBuilder(text.Length);

            for (int i = 0; i < text.Length; i++)
            {
                switch (text[i])
                {
                    case '"':
                        sb.Append("&quot;");
                        break;

                    case '&':
                        sb.Append("&amp;");
                        break;

                    case '<':
                        sb.Append("&lt;");
                        break;

                    case '>':
                        sb.Append("&gt;");
                        break;

                    default:
                        // Safe cast
                        if (text[i] > 159)
                        {
                            int code = text[i];
                            // A surrogate pair becomes one reference for its full code point, and
                            // i++ skips the low half: U+1F600 gives "&#128512;". A lone surrogate
                            // is written as its own code unit value.
                            if (Char.IsSurrogatePair(text, i))
                            {
                                code = Char.ConvertToUtf32(text, i);
                                i++;
                            }
                            sb.Append("&#")
                              .Append(code.ToString(CultureInfo.InvariantCulture))
                              .Append(";");
                        }
                        else
                        {
                            sb.Append(text[i]);
                        }
                        break;
                }
            }

            return sb.ToString();
        }
    }
}
