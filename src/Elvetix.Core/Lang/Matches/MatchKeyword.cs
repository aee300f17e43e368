/*
 * Matches a fixed keyword one character at a time against the tokenizer and yields a token of the
 * configured type whose value is the keyword text. When AllowAsSubString is off, the keyword must
 * also be followed by a separator: a null or blank current value, or the text of one of the
 * SpecialCharacters matchers. A failed match returns null, which makes MatcherBase roll the
 * tokenizer back to its snapshot.
 */
using Elvetix.Core.Lang.Lexer;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace Elvetix.Core.Lang.Matches
{
	public class MatchKeyword : MatcherBase
    {
		public MatchKeyword(TokenType type, string match)
		{
			Match = match;
			TokenType = type;
            // By default more characters may follow the keyword, so "in" also matches the start of
            // "index".
            AllowAsSubString = true;
		}

        #region Properties
		
		public string Match { get; set; }

        private TokenType TokenType { get; set; }

        public bool AllowAsSubString { get; set; }

		public List<MatchKeyword> SpecialCharacters { get; set;}

        #endregion

        protected override Token IsMatchImpl(Tokenizer tokenizer)
        {
            // Cycle though the match string
            var match = this.Match;
            for (int i = 0; i < match.Length; i++)
            {
                char keyword = match[i];

                if (tokenizer.Current == keyword.ToString(CultureInfo.InvariantCulture))
                    tokenizer.Consume();
                else
                    return null;
            }

            // make sure we have a separator
            var isMatch = false;
            if (!AllowAsSubString)
            {
                var next = tokenizer.Current;
                isMatch = string.IsNullOrEmpty(next) 
                            || string.IsNullOrEmpty(next.Trim()) 
                            || SpecialCharacters.Any(character => character.Match == next);
            }
            else
            {
                isMatch = true;
            }

            if (isMatch)
            {
                return new Token(TokenType, Match);
            }

            return null;
        }
	}
}
