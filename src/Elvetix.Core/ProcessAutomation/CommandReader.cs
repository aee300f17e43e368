/*
 * Splits a template string into literal text and {{...}} command tokens, then walks them like an
 * enumerator. Load runs ParseTokens over a StringReader2, stores the whole result as an array and
 * resets Index to -1, so the reader sits before the first token. MoveNext, MoveToPrevious,
 * MoveToPosition, the filtered MoveNext and Reset all move the same Index, and Current, Position
 * and ToString read from it. Current therefore needs a successful MoveNext or MoveToPosition
 * first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Elvetix.Core.Lexer;

namespace Elvetix.Core.ProcessAutomation {
    public class CommandReader : IEnumerator<ExpressionToken> {
        const string COMMAND_START = "{{";
        const string COMMAND_END = "}}";


        /// <summary>
        /// -1 means not started; otherwise Index is a position in Tokens.
        /// </summary>
        public int Index { get; private set; } = -1;

        /// <summary>
        /// Null until Load is called; MoveNext and IsEnd treat null as having no tokens.
        /// </summary>
        public ExpressionToken[] Tokens { get; private set; } = null;

        public void Load(string variableString) {
            StringReader2 sr = new StringReader2(variableString);
            this.Tokens = ParseTokens(sr).ToArray();
            this.Index = -1;
        }

        /// <summary>
        /// Start offset of the current token in the loaded string, or -1 before the first move.
        /// </summary>
        public int Position {
            get {
                if (this.Index < 0) return -1;
                return this.Tokens[this.Index].Start;
            }
        }

        /// <summary>
        /// Move to the desired position
        /// </summary>
        /// <param name="position"></param>
        public bool MoveToPosition(int position) {
            return this.MoveToPosition(position, true, true);
        }

        /// <summary>
        /// Selects the first token, in order, whose range holds position, with each flag choosing
        /// whether that bound counts. Example: a token with Start 2 and Length 2 has End 4, so with
        /// both flags true position 4 matches it before any following token that starts at 4. Index
        /// is left unchanged when nothing matches.
        /// </summary>
        public bool MoveToPosition(int position, bool inclusiveStart, bool inclusiveEnd) {
            for(int index=0; index<this.Tokens.Length; index++) {
                var tok = this.Tokens[index];

                bool startMatches = false;
                bool endMatches= false;

                if(inclusiveStart) {
                    if (position >= tok.Start) startMatches = true;
                } else {
                    if (position > tok.Start) startMatches = true;
                }

                if (inclusiveEnd) {
                    if (position <= tok.End) endMatches = true;
                } else {
                    if (position < tok.End) endMatches = true;
                }

                if(startMatches && endMatches) {
                    this.Index = index;
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Stops on the last token rather than stepping past it, so Index never exceeds
        /// Tokens.Length - 1.
        /// </summary>
        public bool MoveNext() {
            if (this.Tokens == null) return false;
            if (this.Index >= this.Tokens.Length - 1) return false;
            this.Index++;
            return true;
        }

        /// <summary>
        /// True once the current token is the last one, and also when there are no tokens, even
        /// before the first move.
        /// </summary>
        public bool IsEnd {
            get {
                if (this.Tokens == null) return true;
                if (this.Index >= this.Tokens.Length - 1) return true;
                return false;
            }
        }

        /// <summary>
        /// Never goes below 0, so it cannot return to the not-started state; Reset does that.
        /// </summary>
        public bool MoveToPrevious() {
            if (this.Index <= 0) return false;
            this.Index--;
            return true;
        }

        /// <summary>
        /// Advances until a token of any listed type is current. On failure Index is left on the
        /// last token, not restored; with no types given it just runs to the end and returns false.
        /// </summary>
        public bool MoveNext(params ExpressionTokenType[] types) {
            while (this.MoveNext()) {
                foreach(var type in types) {
                    if (this.Current.Type == type) return true;
                }
            }
            return false;
        }

        public void Reset() {
            this.Index = -1;
        }

        public ExpressionToken Current {
            get {
                return this.Tokens[this.Index];
            }
        }
            

        object System.Collections.IEnumerator.Current {
            get {
                return this.Current;
            }
        }

        /// <summary>
        /// Yields tokens lazily: at each "{{" a StartCommand, then the text read up to "}}" as
        /// CommandName, then EndCommand if "}}" follows; elsewhere the text read up to the next
        /// "{{" becomes a Literal. Offsets come from sr.Position taken before each read.
        /// </summary>
        static IEnumerable<ExpressionToken> ParseTokens(StringReader2 sr) {
            while (!sr.IsEnd) {
                int startPos = sr.Position;
                bool foundEsc = false;
                string token = null;

                if(sr.StartsWith(COMMAND_START)) {
                    yield return new ExpressionToken(ExpressionTokenType.StartCommand, sr.Position, COMMAND_START.Length, sr.Read(COMMAND_START.Length));

                    // Input that ends right after "{{" ends the whole token sequence here.
                    if (sr.IsEnd) yield break;

                    startPos = sr.Position;
                    foundEsc = false;
                    token = sr.ReadUntil(out foundEsc, COMMAND_END);
                    ExpressionTokenType type = ExpressionTokenType.CommandName;
                    
                    // Empty command text, as in "{{}}", produces only StartCommand and EndCommand.
                    if(!string.IsNullOrEmpty(token)) {
                        yield return new ExpressionToken(type, startPos, token.Length, token);
                    }
                    
                    // Without a closing marker no EndCommand is emitted and the outer loop carries
                    // on from where the read stopped.
                    if (sr.StartsWith(COMMAND_END)) {
                        startPos = sr.Position;
                        token = sr.Read(COMMAND_END.Length);
                        yield return new ExpressionToken(ExpressionTokenType.EndCommand, startPos, token.Length, token);
                    }
                } else {
                        startPos = sr.Position;
                        foundEsc = false;
                        token = sr.ReadUntil(out foundEsc, COMMAND_START);
                        if (!string.IsNullOrEmpty(token)) {
                            yield return new ExpressionToken(ExpressionTokenType.Literal, startPos, token.Length, token);
                        }
                }
            }
        }

        public override string ToString() {
            if (this.Index < 0) return "<Reader Not Started>";
            return this.Current.ToString();
        }

        /// <summary>
        /// Holds no resources; the method exists because IEnumerator&lt;T&gt; requires it.
        /// </summary>
        public void Dispose() {
        }
    }
}
