using Elvetix.Core.Lang.Lexer;
using Elvetix.Core.Lang.Matches;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Core.Templates
{
    public class TemplateLexer
    {

        private Tokenizer Tokenizer { get; set; }
        private List<IMatcher> Matchers { get; set; }

        public TemplateLexer(string source)
            : base()
        {
            this.Tokenizer = new Tokenizer(source);
        }
       
        /// <summary>
        /// Matchers are rebuilt on each Lex call; whitespace tokens are dropped and the loop ends
        /// at EOF.
        /// </summary>
        public IEnumerable<Token> Lex()
        {
            Matchers = InitializeMatchList();
            Token token = Next();
            while ((token != null) && (token.TokenType != (TokenType.EOF)))
            {
                if (token.TokenType != TokenType.WhiteSpace)
                {
                    //	if not whitespace return it back
                    yield return token;
                }
                token = Next();
            }
            yield break;
        }


        private Token Next()
        {
            if (this.Tokenizer.IsEnd)
            {
                return new Token(TokenType.EOF);
            }

            // The first matcher in list order that yields a token wins, so list order sets
            // precedence. A character that no matcher fits, such as '}' or plain text, becomes a
            // one-character Literal token, so the rest of the source is still lexed.
            var token = (from c in (from match in Matchers select new { match, token = match.IsMatch(this.Tokenizer) }) where c.token != null select c.token).FirstOrDefault();
            if (token == null)
            {
                token = new Token(TokenType.Literal, this.Tokenizer.Current);
                this.Tokenizer.Consume();
            }
            return token;
        }
        


        private List<IMatcher> InitializeMatchList()
        {
            List<IMatcher> matchers = new List<IMatcher>();

            var matchHelperStart = new MatchKeyword(TokenType.LBracket, "{");

            matchers.Add(new MatchWhitespace());
            matchers.Add(new MatchString(("\"")));
            matchers.Add(new MatchString(("'")));
            
            
            matchers.AddRange(new List<IMatcher>{
                matchHelperStart,
            });


            
            matchers.AddRange(new List<IMatcher>{ new MatchNumber()});

            return matchers;
        }

        
    }


}
