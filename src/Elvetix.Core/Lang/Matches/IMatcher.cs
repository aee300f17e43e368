using Elvetix.Core.Lang.Lexer;

namespace Elvetix.Core.Lang.Matches
{
    public interface IMatcher
    {
        Token IsMatch(Tokenizer tokenizer);
    }

    public abstract class MatcherBase : IMatcher
    {
        /// <summary>
        /// At the end this returns an EOF token without calling the implementation. A null result
        /// rolls back, so a failed matcher consumes nothing even if IsMatchImpl consumed input.
        /// </summary>
        public Token IsMatch(Tokenizer tokenizer)
        {
            if (tokenizer.IsEnd)
                return new Token(TokenType.EOF);

            // preserve the stack in case we have to rollback
            tokenizer.TakeSnapshot();

            var match = this.IsMatchImpl(tokenizer);
            if (match == null)
            {
                // we couldn't match...so lets undo
                tokenizer.RollbackSnapshot();
            }
            else
            {
                // ok we matched, we no longer need the save off state
                tokenizer.CommitSnapshot();
            }

            return match;
        }

        protected abstract Token IsMatchImpl(Tokenizer tokenizer);
    }
}
