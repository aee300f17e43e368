/*
 * Holds tokens with their positions in the source text, and steps through a tokenized condition as
 * a cursor. TokenReader.Load runs ConditionTokenizer over the whole string at once, so any format
 * error is thrown from Load. The parser then moves forward with the MoveNext variants and reads
 * Current and Position.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Core.ProcessAutomation.Conditions.IO
{
	public class Token
	{
		public Token(TokenType tokenType, int startIndex, string value)
		{
			StartIndex = startIndex;
			Value = value;
			Type = tokenType;
		}

		public TokenType Type { get; set; }
		
		public int StartIndex { get; set; }

		/// <summary>
		/// One past the last character: a token "and" starting at 4 has EndIndex 7.
		/// </summary>
		public int EndIndex
		{
			get
			{
				return StartIndex + Length;
			}
		}

		public int Length
		{
			get
			{
				if (Value == null) return 0;
				return Value.Length;
			}
		}

		public string Value { get; set; }

		public override string ToString()
		{
			return $"{Type}: {Value}";
		}
    }

    public class TokenReader : IEnumerator<Token>
    {
        public TokenReader()
        {
            Tokens = null;
        }

        public List<Token> Tokens { get; private set; }

        int Index { get; set; }

        public void Load(string condition)
        {
            ConditionTokenizer ct = new ConditionTokenizer();
            // ToList makes the lazy tokenizer run to completion here; Index -1 puts the cursor
            // before the first token.
            Tokens = ct.Parse(condition).ToList();
            Index = -1;
        }

        public int Position
        {
            get
            {
                if (Index < 0)
                {
                    return -1;
                }
                return Tokens[Index].StartIndex;
            }
        }

        public void Dispose()
        {
        }

        public bool MoveToPosition(int position)
        {
            // Tokens are searched in order and the first hit wins, so a position equal to one
            // token's EndIndex selects that token rather than the next one starting there.
            for (var i = 0; i < Tokens.Count; i++)
            {
                var token = Tokens[i];
                //Inclusive at both ends.
                if (position >= token.StartIndex && position <= token.EndIndex)
                {
                    Index = i;
                    return true;
                }
            }
            return false;
        }

        public bool MoveNext()
        {
            //Return true if we can move forward, false because we are already at the end.
            if (Tokens == null || Index >= Tokens.Count - 1)
            {
                return false;
            }
            else
            {
                Index++;
                return true;
            }
        }

        /// <summary>
        /// True once the cursor is on the last token, not past it, so a loop on !IsEnd still
        /// processes the last token after moving onto it; an empty or unloaded list is at its end
        /// from the start.
        /// </summary>
        public bool IsEnd
        {
            get
            {
                //Return true if we can move forward, false because we are already at the end.
                if (Tokens == null || Index >= Tokens.Count - 1)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
        }

        public bool MoveNext(bool skip)
        {
            // Steps over whitespace tokens; returns false when only whitespace remains, leaving
            // the cursor on the last token.
            while (MoveNext())
            {
                if (Current.Type != TokenType.Whitespace)
                {
                    return true;
                }
            }
            return false;
        }

        public bool MoveNext(TokenType type)
        {
            while (MoveNext())
            {
                if (Current.Type == type)
                {
                    return true;
                }
            }
            return false;
        }

        public void Reset()
        {
            Index = -1;
        }

        public Token Current
        {
            // Valid only after a successful move; at Index -1 the list indexer throws.
            get
            {
                return Tokens[Index];
            }
        }
        object IEnumerator.Current
        {
            get
            {
                return Current;
            }
        }

        /// <summary>
        /// Rebuilds the text by joining token values, so double-quoted parameters come back in
        /// single quotes and the result can differ from what was loaded.
        /// </summary>
        public string Serialize()
        {
            if (Tokens == null)
            {
                return null;
            }

            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            foreach (Token token in Tokens)
            {
                sb.Append(token.Value);
            }

            return sb.ToString();
        }
    }
}
