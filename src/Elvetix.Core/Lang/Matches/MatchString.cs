/*
 * Reads text enclosed in a configurable delimiter, such as QUOTE or TIC, and returns the inner
 * text as a QuotedString token. There is no escape handling: the next delimiter closes the string,
 * and without a closing delimiter it reads to the end.
 */
using Elvetix.Core.Lang.Lexer;
using System.Text;

namespace Elvetix.Core.Lang.Matches
{
    public class MatchString : MatcherBase
    {
        public const string QUOTE = "\"";
        public const string TIC = "'";

        string StringDelimeter { get; set; }

        public MatchString(string delim)
        {
            this.StringDelimeter = delim;
        }

        protected override Token IsMatchImpl(Tokenizer tokenizer)
        {
            var buffer = new StringBuilder();

            if (tokenizer.Current == StringDelimeter)
            {
                tokenizer.Consume();

                while (!tokenizer.IsEnd && tokenizer.Current != StringDelimeter)
                {
                    buffer.Append(tokenizer.Current);
                    tokenizer.Consume();
                }

                // read in the last quote!
                if (tokenizer.Current == StringDelimeter)
                    tokenizer.Consume();
            }

            // Two adjacent delimiters give empty content and a null result, so the base class
            // rolls back the consumed delimiters.
            if (buffer.Length > 0)
            {
                return new Token(TokenType.QuotedString, buffer.ToString());
            }

            return null;
        }
    }
}
