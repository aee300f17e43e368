/*
 * ITextEncoder that returns its input unchanged, applying no escaping at all.
 */
using JetBrains.Annotations;

namespace Elvetix.Core.Templates2.Encoders
{
    public class TextEncoder : ITextEncoder
    {
        [NotNull]
        public string Encode(string value)
        {
            return value;
        }
    }
}
