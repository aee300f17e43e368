/*
 * Splits a template string into a lazily produced sequence of TemplateTokens. Parse walks one
 * shared StringReader2 and emits the text before each "{{" as a Literal. It then hands the opening
 * to ParseCommandStart, which uses the next character to treat it as a comment, block or
 * expression, and passes expressions on to ParseCommand. Block and expression openings are pushed
 * onto _startTokens, which belongs to the instance and persists across enumerations.
 */
using System;
using System.Collections.Generic;
using Elvetix.Core.Lexer;
using System.Text.RegularExpressions;

namespace Elvetix.Core.Templates.IO
{
    public partial class TemplateReader : IDisposable
    {
        public const string COMMAND_START = "{{";
        public const string COMMAND_END = "}}";

        private const char COMMENT_BEGIN = '!';
        private const char NOESCAPE_BEGIN = '{';
        private const char NOESCAPE_END = '}';

        private const char NOWHITESPACE_BEGIN = '~';
        private const char NOWHITESPACE_END = '~';

        public const char FUNCTION_SUB_START = '(';
        public const char FUNCTION_SUB_END = ')';
        
        private const char BLOCK_BEGIN = '#';
        
        private const char BLOCK_END = '/';

        private const char INDEXER_START = '[';
        private const char INDEXER_END = ']';

        public const char ARRAY_START = '[';
        public const char ARRAY_END = ']';

        protected internal enum State
        {
            Start,
            Finished,
            Literal,

            //Array and Object access eg. [this] || {this}
            ArrayStart,
            Array,
            
            ExpressionStart, 
            ExpressionEnd,
            
            Value,

            //StringToken/Identifier
            StringStart,

        }

        /// <summary>
        /// Shared by Parse and ParseCommandStart; each advances it, so tokens come out in source
        /// order.
        /// </summary>
        private StringReader2 _sr;
        /// <summary>
        /// Opening markers, "{{" for expressions and "{{#" for blocks, pushed as each command
        /// starts; comment openings push nothing.
        /// </summary>
        private Stack<string> _startTokens = new Stack<string>();

        public int LineNumber { get; private set; }
        public int LinePosition { get; private set; }
        public int Position { get; private set; }

        public TemplateReader(string template)
        {
            _sr = new StringReader2(template);
        }

        public TemplateToken Token { get; private set; }

        /// <summary>
        /// Iterator method: nothing is read until enumeration, and because the reader is a field,
        /// enumerating again continues from its current position.
        /// </summary>
        public IEnumerable<TemplateToken> Parse()
        {
            while (!_sr.IsEnd)
            {
                bool startTokenFound = false;
                // Captured before ReadUntil so a Literal's position is where its text begins, not
                // where the "{{" was found.
                int startPosition = _sr.Position;
                string val = this._sr.ReadUntil(out startTokenFound, COMMAND_START);

                if (startTokenFound)
                {
                    // Skips zero-length literals, e.g. when the template starts with "{{" or one
                    // command is directly followed by the next.
                    if (!string.IsNullOrEmpty(val))
                    {
                        yield return new TemplateToken(TokenType.Literal, val, startPosition);
                    }
                    // get the command token and await for it to finish
                    foreach (var token in ParseCommandStart(this._sr))
                    {
                        yield return token;
                    }
                }
                else
                {
                    // No further "{{": the rest becomes one final Literal, so "abc" alone yields a
                    // single Literal "abc" at position 0.
                    yield return new TemplateToken(TokenType.Literal, this._sr.ReadToEnd(), startPosition);
                }
            }
        }

        private IEnumerable<TemplateToken> ParseCommandStart(StringReader2 sr)
        {
            int startPosition = sr.Position;

            // Consumes the two marker characters so Peek sees the one after them; this relies on
            // ReadUntil having stopped just before "{{".
            sr.Read(2); // '{{'
            switch (sr.Peek())
            {
                // Only the "{{!" token is produced here; the text after it is read by Parse's next
                // ReadUntil call.
                case COMMENT_BEGIN:
                    sr.ReadChar();
                    yield return new TemplateToken(TokenType.CommentStart, "{{!", startPosition);
                    break;
                case BLOCK_BEGIN:
                    sr.ReadChar();
                    _startTokens.Push("{{#");
                    yield return new TemplateToken(TokenType.BlockStart, "{{#", startPosition);
                    break;
                // Any other following character, including the third '{' of "{{{", falls here, and
                // ParseCommand reads the command body.
                default:
                    _startTokens.Push(COMMAND_START);
                    yield return new TemplateToken(TokenType.ExpressionStart, COMMAND_START, startPosition);
                    foreach (var token in ParseCommand(sr))
                    {
                        yield return token;
                    }
                    break;
            }
        }


        #region Reads 

        /// <summary>
        /// Accepts an optional sign and either plain digits or an optional integer part with at
        /// least one fractional digit: "+3.25" gives 3.25 and "-.5" gives -0.5, while "5.", "1e3"
        /// and " 7" fail and leave value at 0. InvariantCulture keeps '.' as the decimal point
        /// under any current culture.
        /// </summary>
        private bool TryReadNumber(out double value, string text)
        {
            value = 0;

            var regexStr = @"^[-+]?([0-9]*\.[0-9]+|[0-9]+)$";
            if (Regex.IsMatch(text, regexStr))
            {
                value = Convert.ToDouble(text, System.Globalization.CultureInfo.InvariantCulture);
                return true;
            }

            return false;
        }

        private string ReadString(StringReader2 sr)
        {
            return null;
        }

        private string ReadHex(StringReader2 sr)
        {
            return null;
        }


        #endregion

        #region IDisposable

        public bool Read()
        {
            return false;
        }
        #endregion
    }

    public class TemplateToken
    {
        public TemplateToken(TokenType tokenTye, string value, int position)
        {
            this.TokenType = tokenTye;
            this.Value = value;
            this.Position = position;
        }

        public int Position { get; set; }

        public TokenType TokenType { get; private set; }

        public string Value { get; protected set; }

        public int Length
        {
            get
            {
                if (string.IsNullOrEmpty(this.Value))
                {
                    return 0;
                }

                return this.Value.Length;
            }
        }
    }
}
