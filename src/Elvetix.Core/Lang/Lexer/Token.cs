/*
 * Carries one lexer token: its TokenType and an optional text value, both fixed by the
 * constructors; the type-only constructor leaves the value null, and ToString prints "Type:
 * value".
 */
namespace Elvetix.Core.Lang.Lexer
{
    public class Token
    {
        public Token(TokenType tokenType, string token)
        {
            this.TokenType = tokenType;
            TokenValue = token;
        }

        public Token(TokenType tokenType)
            : this(tokenType, (string) null)
        {
            
        }

        public TokenType TokenType { get; private set; }

        public string TokenValue { get; private set; }

        public override string ToString()
        {
            return TokenType.ToString() + ": " + TokenValue;
        }
    }
}
