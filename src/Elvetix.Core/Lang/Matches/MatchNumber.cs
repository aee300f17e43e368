/*
 * Reads an unsigned decimal number from the tokenizer: a run of ASCII digits, then optionally a
 * dot and a second run, producing an Int or Float token. GetIntegers consumes matching items while
 * they are digits and returns null if it read none, and IsMatchImpl joins the two runs.
 */
using Elvetix.Core.Lang.Lexer;

namespace Elvetix.Core.Lang.Matches
{
    public class MatchNumber : MatcherBase
    {
        /// <summary>
        /// No sign is read, and ".5" does not match. "3.14" gives a Float token and "42" gives an
        /// Int token.
        /// </summary>
        protected override Token IsMatchImpl(Tokenizer tokenizer)
        {
            var integer = GetIntegers(tokenizer);

            if (integer != null)
            {
                if (tokenizer.Current == ".")
                {
                    // The dot stays consumed even when no digits follow, so "3." yields Int "3".
                    tokenizer.Consume();

                    var floating = this.GetIntegers(tokenizer);
                    if (floating != null)
                    {
                        return new Token(TokenType.Float, integer + "." + floating);
                    }
                }

                return new Token(TokenType.Int, integer);
            }

            return null;
        }

        string GetIntegers(Tokenizer tokenizer)
        {
            // Only the ASCII digits 0-9 count, unlike char.IsDigit.
            var regex = new System.Text.RegularExpressions.Regex("[0-9]");

            string digits = null;

            while (tokenizer.Current != null && regex.IsMatch(tokenizer.Current))
            {
                // Concatenating onto null treats it as empty, so digits stays null only when no
                // digit was read.
                digits += tokenizer.Current;
                tokenizer.Consume();
            }

            if (digits != null)
                return digits;

            return null;
        }
    }
}
