/*
 * Splits a source string into tokens: at each tokenizer position the matchers are tried in order,
 * and the first non-null token is kept. The test then checks each token's type and text.
 */
using System.Collections.Generic;
using System.Linq;
using Elvetix.Core;
using Elvetix.Core.Lang.Lexer;
using Elvetix.Core.Lang.Matches;
using Xunit;

namespace Elvetix.Tests.Library
{
    public class LexerTests
    {
        [Fact]
        public void MatchersSplitSourceIntoTokens()
        {
            var matchers = new IMatcher[]
            {
                new MatchWhitespace(),
                new MatchKeyword(TokenType.Literal, "for") { AllowAsSubString = false, SpecialCharacters = new List<MatchKeyword>() },
                new MatchNumber(),
                new MatchString(MatchString.TIC),
                new MatchKeyword(TokenType.Value, "format"),
            };
            var tokenizer = new Tokenizer("for 3.14 'ab c' 42 format");
            var tokens = new List<string>();
            while (!tokenizer.IsEnd)
                tokens.Add(matchers.Select(m => m.IsMatch(tokenizer)).First(t => t != null).ToString());

            // Whitespace tokens print with empty text, and the quoted string keeps its inner space
            // but loses its quotes.
            Assert.Equal(new[] { "Literal: for", "WhiteSpace: ", "Float: 3.14", "WhiteSpace: ", "QuotedString: ab c", "WhiteSpace: ", "Int: 42", "WhiteSpace: ", "Value: format" }, tokens);
        }
    }
}
