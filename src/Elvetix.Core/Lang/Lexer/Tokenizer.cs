using System.Globalization;
using System.Linq;

namespace Elvetix.Core.Lang.Lexer
{
    /// <summary>
    /// Represents an elvetix query language tokenizer, which can tokenize an ElvetixQL source string for the parser.
    /// </summary>
    public class Tokenizer : TokenizableStreamBase<string>
    {
        /// <summary>
        /// Provides the base construction of the ElvetixQL tokenizer from a source parameter.
        /// </summary>
        /// <param name="source">The source to tokenize.</param>
        public Tokenizer(string source)
            : base(() => source.ToCharArray().Select(i => i.ToString(CultureInfo.InvariantCulture)).ToList())
        {
        }
    }
}
