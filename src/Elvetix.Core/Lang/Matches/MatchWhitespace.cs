/*
 * Consumes a run of whitespace, counting a null, empty or blank current value as whitespace, and
 * returns one valueless WhiteSpace token; with no whitespace it returns null.
 */
using Elvetix.Core.Lang.Lexer;
using System;

namespace Elvetix.Core.Lang.Matches
{
    public class MatchWhitespace : MatcherBase
    {
        protected override Token IsMatchImpl(Tokenizer tokenizer)
        {
            var foundWhiteSpace = false;

            while (!tokenizer.IsEnd && (string.IsNullOrEmpty(tokenizer.Current) || string.IsNullOrEmpty(tokenizer.Current.Trim())))
            {
                foundWhiteSpace = true;

                tokenizer.Consume();
            }

            if (foundWhiteSpace)
                return new Token(TokenType.WhiteSpace);

            return null;
        }
    }
}
