/*
 * Splits condition text into typed tokens, rejecting any token whose type may not follow the last
 * non-whitespace token before it. A lazy scanner reads characters and yields tokens for
 * whitespace, parentheses, @name(...) calls with their quoted parameters, the keywords and/or, and
 * true/false. The public Parse checks each token against a static table of allowed predecessors
 * before passing it on. Both steps run inside iterators, so nothing is read or checked until the
 * result is enumerated. The first bad token then throws InvalidFormatException, after the tokens
 * before it have been yielded.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Elvetix.Core.Lexer;
using Elvetix.Core.ProcessAutomation.Conditions.Exceptions;
using Elvetix.Core.Utilities;

namespace Elvetix.Core.ProcessAutomation.Conditions.IO
{
    public class ConditionTokenizer
    {
        /// <summary>
        /// Keyed by token type: CanBeFirst allows the type with no significant token before it, and
        /// ValidAfter lists the types it may follow; a type missing from the table is never valid.
        /// </summary>
        static Dictionary<TokenType, TokenOrder> _hshTokenOrder;

        static ConditionTokenizer()
        {
            _hshTokenOrder = new Dictionary<TokenType, TokenOrder>();
            _hshTokenOrder.Add(TokenType.StartGroup    , new TokenOrder { CanBeFirst = true, ValidAfter = new TokenType[] { TokenType.LogicalOperator, TokenType.StartGroup } });
            // Listing StartConditionParameters permits an empty list such as "@name()"; a
            // separator is not listed, so a trailing comma as in "@name('a',)" is rejected.
            _hshTokenOrder.Add(TokenType.EndConditionParameters, new TokenOrder { CanBeFirst = false, ValidAfter = new TokenType[] { TokenType.Parameter, TokenType.StartConditionParameters } });
            _hshTokenOrder.Add(TokenType.EndGroup      , new TokenOrder { CanBeFirst = false, ValidAfter = new TokenType[] { TokenType.EndGroup ,  TokenType.EndConditionParameters, TokenType.TrueOrFalse } });
            // An operator may only follow the end of a call, a group or a true/false, so text
            // starting with "and" or holding "and or" fails.
            _hshTokenOrder.Add(TokenType.LogicalOperator, new TokenOrder { CanBeFirst = false, ValidAfter = new TokenType[] { TokenType.EndConditionParameters , TokenType.EndGroup , TokenType.TrueOrFalse } });
            // A parameter needs "(" or a comma before it, so two parameters without a comma
            // between them fail.
            _hshTokenOrder.Add(TokenType.Parameter     , new TokenOrder { CanBeFirst = false, ValidAfter = new TokenType[] { TokenType.StartConditionParameters , TokenType.ParameterSeparator } });
            _hshTokenOrder.Add(TokenType.ParameterSeparator, new TokenOrder { CanBeFirst = false, ValidAfter = new TokenType[] { TokenType.Parameter } });
            _hshTokenOrder.Add(TokenType.StartConditionParameters, new TokenOrder { CanBeFirst = false, ValidAfter = new TokenType[] { TokenType.ConditionName } });
            _hshTokenOrder.Add(TokenType.ConditionName , new TokenOrder { CanBeFirst = true , ValidAfter = new TokenType[] { TokenType.StartGroup, TokenType.LogicalOperator } });
            // Whitespace may follow any of these types, and since IsValidTokenOrder looks past
            // whitespace it never changes whether the next token is accepted.
            _hshTokenOrder.Add(TokenType.Whitespace    , new TokenOrder { CanBeFirst = true,  ValidAfter = new TokenType[] { TokenType.ConditionName , TokenType.EndConditionParameters , TokenType.EndGroup , TokenType.Literal , TokenType.LogicalOperator , TokenType.Parameter, TokenType.ParameterSeparator, TokenType.StartConditionParameters , TokenType.StartGroup , TokenType.TrueOrFalse  } });
            _hshTokenOrder.Add(TokenType.TrueOrFalse   , new TokenOrder { CanBeFirst = true, ValidAfter = new TokenType[] { TokenType.LogicalOperator } });
        }

        class TokenOrder
        {
            public bool CanBeFirst { get; set; }
            public TokenType[] ValidAfter { get; set; }


            public override string ToString()
            {
                return $"CanBeFirst: {CanBeFirst}, ValidAfter: {StringEx.Join(ValidAfter, ",")}";
            }
        }


        /// <summary>
        /// Types of the tokens accepted so far in the current Parse call, in order;
        /// IsValidTokenOrder reads it backwards.
        /// </summary>
        List<TokenType> _lsTokens;

        public ConditionTokenizer()
        {

        }

        /// <exception cref="InvalidFormatException">Instead of the ArgumentException</exception>
        public IEnumerable<Token> Parse(string condition)
        {
            Elvetix.Core.Lexer.StringReader2 sr = new Elvetix.Core.Lexer.StringReader2(condition);
            _lsTokens = new List<TokenType>();
            var tokens = Parse(sr);
            foreach (var token in tokens)
            {
                // Checked before the type is recorded and yielded, so a rejected token never
                // enters the history.
                if (!IsValidTokenOrder(token.Type))
                {
                    throw new InvalidFormatException(token.Type + ": " + token.Value + " is not valid here.", token.StartIndex);
                }
                _lsTokens.Add(token.Type);
                yield return token;
            }
        }

        bool IsValidTokenOrder(TokenType token)
        {
            if (_hshTokenOrder.ContainsKey(token) == false)
            {
                return false;
            }

            // Example: for "( @a()" the "(" finds an empty history and passes as CanBeFirst; the
            // ConditionName then steps back over the whitespace entry and passes because
            // StartGroup is in its ValidAfter.
            var tokenIndex = _lsTokens.Count - 1;
            while (true)
            {
                var order = _hshTokenOrder[token];
                if (tokenIndex < 0)
                {
                    if (!order.CanBeFirst)
                    {
                        return false;
                    }
                    return true;
                }
                else
                {
                    var lastToken = _lsTokens[tokenIndex];
                    //Whitespace should not affect the decision; move back until we're at the last significant token.
                    if (lastToken == TokenType.Whitespace)
                    {
                        tokenIndex--;
                    }
                    else
                    {
                        if (order.ValidAfter.Contains(lastToken))
                        {
                            return true;
                        }
                        else
                        {
                            return false;
                        }
                    }
                }
            }
        }

        IEnumerable<Token> Parse(Elvetix.Core.Lexer.StringReader2 sr)
        {
            var start = 0;
            Token token = null;

            while (!sr.IsEnd)
            {
                token = ConsumeWhitespace(sr);
                if (token != null)
                {
                    yield return token;
                }
                if (sr.IsEnd) yield break;

                var cc = sr.Peek();
                if (cc == '(')
                {
                    yield return new Token(TokenType.StartGroup, sr.Position, sr.ReadChar().ToString());
                }
                else if (cc == ')')
                {
                    yield return new Token(TokenType.EndGroup, sr.Position, sr.ReadChar().ToString());
                }
                else if (cc == '@') //Assume command.
                {
                    start = sr.Position;
                    // The name is everything up to the opening parenthesis, including any
                    // whitespace before it; the check below permits that trailing whitespace and
                    // Trim removes it, so "@equals (" gives the name "@equals".
                    var conditionName = sr.ReadUntil('(');
                    if (string.IsNullOrEmpty(conditionName))
                    {
                        throw new InvalidFormatException("Expected an opening parenthesis.", start);
                    }

                    EnsureCommandNameValid(conditionName, start);

                    conditionName = conditionName.Trim();
                    yield return new Token(TokenType.ConditionName, start, conditionName);
                    //Read the paren.
                    sr.ReadChar();
                    //The paren is the start of the command.
                    yield return new Token(TokenType.StartConditionParameters, sr.Position, "(");

                    // Reads parameters until ")"; if the text runs out first, no
                    // EndConditionParameters is yielded and AdvancedConditionParser reports that
                    // the condition ended prematurely.
                    while (!sr.IsEnd)
                    {
                        token = ConsumeWhitespace(sr);
                        if (token != null)
                        {
                            yield return token;
                        }
                        string s = null;

                        if (sr.StartsWith("\'"))
                        {
                            start = sr.Position;
                            sr.ReadChar();
                            // A backslash is passed as the escape character for the closing quote;
                            // the next ReadChar consumes that quote.
                            s = sr.ReadUntil("\'", '\\');
                            sr.ReadChar();
                            yield return new Token(TokenType.Parameter, start, "'" + s + "'");
                        }
                        else if (sr.StartsWith("\""))
                        {
                            start = sr.Position;
                            sr.ReadChar();
                            s = sr.ReadUntil("\"", '\\');
                            sr.ReadChar();
                            // A double-quoted value is re-wrapped in single quotes, so both quote
                            // styles reach the parser in one form: "abc" written in double quotes
                            // becomes the value 'abc'.
                            yield return new Token(TokenType.Parameter, start, "'" + s + "'");
                        }
                        else if (sr.StartsWith(","))
                        {
                            yield return new Token(TokenType.ParameterSeparator, sr.Position, sr.ReadChar().ToString());
                        }
                        else if (sr.StartsWith(")"))
                        {
                            yield return new Token(TokenType.EndConditionParameters, sr.Position, sr.ReadChar().ToString());
                            break;
                        }
                        else
                        {
                            throw new InvalidFormatException("This is not a valid argument", sr.Position);
                        }

                    }
                }
                else
                {
                    // true and false must be followed by whitespace, ")" or the end of the text,
                    // so "trueish" is not read as true.
                    string regexFormat = @"^{0}((\s+)|(\))|$)";
                    string regexFormatBefore = @"^{0}((\s+)|(\())"; //Statement requires parenthesis or whitespace BEFORE and/or AFTER it.
                    // and is tried before or, and each must be followed by whitespace or "(", so
                    // "android" and "order" do not match; the whitespace after the keyword is left
                    // for the next ConsumeWhitespace.
                    if (sr.IsMatch(string.Format(regexFormatBefore, "and"), System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                    {
                        yield return new Token(TokenType.LogicalOperator, sr.Position, sr.Read(3));
                    }
                    else if (sr.IsMatch(string.Format(regexFormatBefore, "or"), System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                    {
                        yield return new Token(TokenType.LogicalOperator, sr.Position, sr.Read(2));
                    }
                    else if (sr.IsMatch(string.Format(regexFormat, "true"), System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                    {
                        yield return new Token(TokenType.TrueOrFalse, sr.Position, sr.Read(4));
                    }
                    else if (sr.IsMatch(string.Format(regexFormat, "false"), System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                    {
                        yield return new Token(TokenType.TrueOrFalse, sr.Position, sr.Read(5));
                    }
                    else
                    {
                        // Any other text outside a call, such as a bare word, stops tokenizing
                        // with an error at its position.
                        throw new InvalidFormatException("Not a valid expression.", sr.Position);
                    }
                }
            }
        }

        void EnsureCommandNameValid(string commandName, int position)
        {
            //Begins with @

            var regEx = @"^\@\!?[A-z]\w*\s*$";
            // Requires an @, an optional !, one character in the range A-z, then word characters,
            // with only whitespace allowed after them.
            if (Regex.IsMatch(commandName, regEx) == false)
            {
                throw new InvalidFormatException("Invalid command name format: " + commandName, position);
            }
        }


        Token ConsumeWhitespace(Elvetix.Core.Lexer.StringReader2 sr)
        {
            // A null result means no whitespace was read, and then no token is produced.
            var wspace = sr.ReadWhitespace();
            if (wspace != null)
            {
                return new Token(TokenType.Whitespace, sr.Position, wspace);
            }
            return null;
        }
    }
}
