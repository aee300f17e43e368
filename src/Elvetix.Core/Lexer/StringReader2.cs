/*
 * Scans a string forward by keeping the untouched source in OriginalString and the unread rest in
 * CurrentString; each read slices text off the front of CurrentString, and Position is derived
 * from the two lengths. The read-until, read-through and peek methods funnel into ReadInternal,
 * which finds the nearest of several search strings, can skip hits preceded by an odd run of
 * escape characters, and then stops before the hit, reads through it, or only peeks. Searches that
 * find nothing fall back to the whole remainder. Most reads throw ArgumentException through
 * EnsureCanContinue once at the end, so callers test IsEnd first.
 */
using System;
using System.Globalization;
using System.Text.RegularExpressions;

#pragma warning disable 1591

namespace Elvetix.Core.Lexer
{
    public class StringReader2
    {
        public StringReader2(string source)
        {
            OriginalString = source;
            CurrentString = source;
        }

        #region Properties

        public int Length
        {
            get { return OriginalString.Length; }
        }

        /// <summary>
        /// With source "abcdef" and CurrentString "def", Position is 6 - 3 = 3. Setting it
        /// re-slices CurrentString from the source, so it can move backwards as well as forwards; a
        /// value above Length makes Substring throw.
        /// </summary>
        public int Position
        {
            get { return (OriginalString.Length - CurrentString.Length) ; }
            set { CurrentString = OriginalString.Substring(value); }
        }

        public int Available
        {
            get { return Length - Position; }
        }

        public string OriginalString { get; private set; }
        public string CurrentString { get; private set; }
        /// <summary>
        /// Set only by Read when it returns less than the whole remainder; ReadToEnd and
        /// ReadInternal leave it unchanged.
        /// </summary>
        public string LastRead { get; private set; }

        public bool IsBeginning
        {
            get { return Position == 0; }
        }

        public bool IsEnd
        {
            get { return Position >= Length; }
        }

        /// <summary>
        /// Reads from OriginalString, so it returns the last consumed character; at Position 0
        /// there is none and it throws.
        /// </summary>
        public char PrevChar
        {
            get 
            {
                if (IsBeginning) 
                    throw new ArgumentException("Cannot read the previous character since we are at the beginning of the string.");

                return OriginalString[Position - 1];
            }
        }

        /// <summary>
        /// Computes the line number based upon the current position
        /// </summary>
        public int LineNumber
        {
            get
            {
                // Replays the whole source with a fresh reader on every call. Each ReadLine moves
                // tmp past one line and its terminator, and the line counts when Position lies in
                // [lastPos, tmp.Position). For "ab\ncd" at Position 4 the first line spans 0 to 3
                // and the second 3 to 5, so it returns 2. Numbering starts at 1, and -1 means no
                // line holds the position, as at the very end.
                var tmp = new StringReader2(OriginalString);
                var currentLine = 0;
                var lastPos = 0;

                while (tmp.ReadLine() != null)
                {
                    currentLine++;

                    if (Position >= lastPos && Position < tmp.Position)
                        return currentLine;

                    lastPos = tmp.Position;
                }

                return -1;
            }
        }

        #endregion

        #region Read Members

        /// <summary>
        /// Returns the next character without consuming it; throws at the end.
        /// </summary>
        public char Peek()
        {
            EnsureCanContinue();
            return CurrentString[0];
        }

        public char ReadChar()
        {
            return Read(1)[0];
        }

        public string Read(int length)
        {
            EnsureCanContinue();

            // A length reaching or passing the remainder returns everything left instead of
            // throwing, so Read(100) on "abc" gives "abc"; a length of zero gives an empty string
            // and consumes nothing.
            if (length >= CurrentString.Length)
                return ReadToEnd();

            string retVal = CurrentString.Substring(0, length);

            CurrentString = CurrentString.Substring(length);

            LastRead = retVal;
            return retVal;
        }

        /// <summary>
        /// Stops before the first unescaped occurrence of value and leaves it unread; without one
        /// it reads to the end, and bFound tells the two cases apart.
        /// </summary>
        public string ReadUntil(string value, char escapeSequence)
        {
            var bFound = false;
            return this.ReadUntil(value, escapeSequence, out bFound);
        }

        public string ReadUntil(string value, char escapeSequence, out bool bFound)
        {
            return this.ReadInternal(false, false, escapeSequence, out bFound, value);
        }

        /// <summary>
        /// Like ReadUntil, but also consumes the found value and includes it in the result.
        /// </summary>
        public string ReadThrough(string value, char escapeSequence)
        {
            var bFound = false;
            return this.ReadThrough(value, escapeSequence, out bFound);
        }

        public string ReadThrough(string value, char escapeSequence, out bool bFound)
        {
            return this.ReadInternal(true, false, escapeSequence, out bFound, new string[] { value });
        }

        /// <summary>
        /// Counts leading char.IsWhiteSpace characters and reads them as one string, or returns
        /// null when none lead. At the end the count is zero, so Read is never called and nothing
        /// throws.
        /// </summary>
        public string ReadWhitespace()
        {
            var count = 0;

            // check for any possible white space
            for (var i = 0; i < CurrentString.Length; i++)
            {
                if (!char.IsWhiteSpace(CurrentString[i]))
                    break;

                count++;
            }

            // don't bother reading 0 length...cause we won't...
            if (count > 0)
                return this.Read(count);

            return null;
        }

        /// <summary>
        /// Returns the text before the next \n, \r or \r\n and consumes the terminator as well, so
        /// the result never contains it; for "a\r\nb" the first call returns "a" and consumes 3
        /// characters. A final line without terminator comes back whole, a trailing newline yields
        /// no extra empty line, and null signals the end.
        /// </summary>
        public string ReadLine()
        {
            if (this.IsEnd)
                return null;

            for (var i = 0; i < CurrentString.Length; i++)
            {
                var current = CurrentString[i];
                if (current == '\n' || current == '\r')
                {
                    var retVal = CurrentString.Substring(0, i);

                    // for \r\n also consume the \n
                    if (i < CurrentString.Length - 1)
                    {
                        var next = CurrentString[i + 1];
                        if (current == '\r' && next == '\n')
                            i++;
                    }

                    this.Read(i + 1);
                    return retVal;
                }
            }

            return ReadToEnd();
        }

        #endregion

        #region Core Read Methods

        /// <summary>
        /// This is the base method from which all others are derived
        /// </summary>
        /// <param name="readThrough"></param>
        /// <param name="peek"></param>
        /// <param name="values"></param>
        /// <returns></returns>
        string ReadInternal(bool readThrough, bool peek, params string[] values)
        {
            bool bFound;
            return ReadInternal(readThrough, peek, null, out bFound, values);
        }

        string ReadInternal(bool readThrough, bool peek, char? escapeChar, out bool bFound, params string[] values)
        {
            EnsureCanContinue();

            bFound = false;

            // With nothing to search for it returns an empty string and consumes nothing; at the
            // end the check above has already thrown.
            if (values == null || values.Length == 0)
                return string.Empty;

            // minimum holds the earliest hit over all values and valueLength the length of the
            // value found there; only a strictly smaller index replaces it, so on a tie the value
            // earlier in the array wins.
            var minimum = int.MaxValue;
            var valueLength = 0;
            var searchStartPosition = 0;
            var valuesLength = values.Length;

            // cycle though each value we have been asked to read upto                        
            for (var i = 0; i < valuesLength; i++)
            {
                int position;
                var findkey = values[i];

                // Repeats IndexOf until a hit is not preceded by an odd number of escape
                // characters; with no escape character the first hit is taken. Searching for a
                // double quote with escape '\' in the text a\"b"c, the hit at index 2 has one
                // backslash before it and is skipped, and the hit at 4 is used.
                while (true)
                {
                    position = CurrentString.IndexOf(findkey, searchStartPosition);

                    // Didn't find the value
                    if (position < 0)
                        break;

                    if (escapeChar == null)
                        break;

                    // Did Find the value
                    // Check if it was escaped
                    var escapeLength = 0;
                    var bEscaped = IsEscaped(CurrentString, position, escapeChar.Value, out escapeLength);

                    // Not Escaped, so it is open to search
                    if (!bEscaped)
                        break;

                    // Move the search start past this point
                    searchStartPosition = position + findkey.Length;
                }

                if (position < 0)
                    continue;

                // check if the value is closer than anything we have found
                if (position < minimum)
                {
                    bFound = true;
                    minimum = position;
                    valueLength = findkey.Length;
                }

                searchStartPosition = 0;
            }
            
            // process our search    
            if (bFound && minimum >= 0)
            {
                // just return the length if they don't want to read through
                if (!readThrough)
                    valueLength = 0;

                // grab the block we want to return
                var retValue = CurrentString.Substring(0, (minimum + valueLength));

                if (!peek)
                    CurrentString = CurrentString.Substring(minimum + valueLength);

                return retValue;
            }

            // Nothing found: a peek returns the whole remainder unconsumed, a read consumes all of
            // it.
            if( peek)
                return CurrentString;

            return ReadToEnd();
        }

        /// <summary>
        /// Turns each char into a one-character string so the char overloads reuse the string
        /// search.
        /// </summary>
        static string[] ConvertToStringArray(params char[] values)
        {
            var retValue = new string[values.Length];

            for (var i = 0; i < values.Length; i++)
            {
                retValue[i] = values[i].ToString();
            }
       
            return retValue;
        }
       
        #endregion

        #region "Peek"

        /// <summary>
        /// The peek methods return what the matching read would return but leave CurrentString and
        /// Position unchanged; with no match they return the whole remainder.
        /// </summary>
        public string PeekThrough(params string[] values)
        {
            return this.ReadInternal(true, true, values);
        }

        public string PeekThrough(params char[] values)
        {
            return this.PeekThrough(ConvertToStringArray(values));
        }

        public string PeekUntil(params string[] values)
        {
            return this.ReadInternal(false, true, values);
        }

        public string PeekUntil(params char[] values)
        {
            return this.PeekUntil(ConvertToStringArray(values));
        }

        #endregion

        #region "Read"

        public string ReadThrough(params char[] values)
        {
            return this.ReadThrough(ConvertToStringArray(values));
        }

        public string ReadThrough(params string[] values)
        {
            return this.ReadInternal(true, false, values);
        }

        public string ReadUntil(params char[] values)
        {
            return ReadUntil(ConvertToStringArray(values));
        }

        public string ReadUntil(params string[] values)
        {
            return ReadInternal(false, false, values);
        }

        /// <summary>
        /// Searches without escape handling and reports in bFound whether any value was found.
        /// </summary>
        public string ReadUntil(out bool bFound, params string[] values)
        {
            return this.ReadInternal(false, false, null, out bFound, values);
        }

        #endregion

        #region  Helpers

        /// <summary>
        /// Counts the run of escape characters right before position: an odd count means the
        /// character at position is escaped, an even count means the escapes pair off among
        /// themselves. Two backslashes then a quote give a count of 2, so the quote is not escaped.
        /// Position 0 has nothing before it and is never escaped.
        /// </summary>
        static bool IsEscaped(string source, int position, char escapeChar, out int escapeLength)
        {
            escapeLength = 0;

            // it is a backslash now check if it is escaped
            if (position == 0)
                return false;

            var l = 0;
            for (var i = position - 1; i >= 0; i--)
            {
                if (source[i] == escapeChar)
                    l++;
                else
                    break;
            }

            escapeLength = l;

            return (l > 0 && l % 2 == 1);
        }

        /// <summary>
        /// Tests the character at the current Position against the consumed text before it in
        /// OriginalString.
        /// </summary>
        public bool IsEscaped(char escapeChar, out int escapeLength)
        {
            return StringReader2.IsEscaped(OriginalString, this.Position, escapeChar, out escapeLength);
        }

        public bool IsEscaped(char escapeChar)
        {
            var length = 0;
            return this.IsEscaped(escapeChar, out length);
        }

        /// <summary>
        /// Returns and consumes everything left; throws if already at the end, so an exhausted
        /// reader never hands back an empty tail.
        /// </summary>
        public string ReadToEnd()
        {
            EnsureCanContinue();

            var retVal = CurrentString;
            CurrentString = string.Empty;

            return retVal;
        }

        public bool IsMatch(string pattern)
        {
            return this.IsMatch(pattern, RegexOptions.None);
        }

        /// <summary>
        /// The regex members test only the unread remainder and may match anywhere in it; a pattern
        /// needs ^ to require a match at the current position.
        /// </summary>
        public bool IsMatch(string pattern, RegexOptions options)
        {
            return Regex.IsMatch(this.CurrentString, pattern, options);
        }

        public Match Match(string pattern, RegexOptions options)
        {
            return Regex.Match(this.CurrentString, pattern, options);
        }

        public bool StartsWith(string value)
        {
            return this.CurrentString.StartsWith(value);
        }

        public bool StartsWith(string value, StringComparison comparisonType)
        {
            return this.CurrentString.StartsWith(value, comparisonType);
        }

        public bool StartsWith(string value, bool ignoreCase, CultureInfo culture)
        {
            return this.CurrentString.StartsWith(value, ignoreCase, culture);
        }

        public bool IsNullOrEmpty()
        {
            return string.IsNullOrEmpty(this.CurrentString);
        }

        /// <summary>
        /// Drops the given leading characters from the unread text, which advances Position by the
        /// number removed; with no trimChars, string.TrimStart removes leading whitespace.
        /// </summary>
        public void TrimStart(params char[] trimChars)
        {
            var trimmed = this.CurrentString.TrimStart(trimChars);
            if (this.CurrentString.Length != trimmed.Length)
            {
                var offset = this.CurrentString.Length - trimmed.Length;
                this.CurrentString = this.CurrentString.Substring(offset);
            }
        }

        void EnsureCanContinue()
        {
            if (this.IsEnd)
                throw new ArgumentException("You are already at the end of the string.  You cannot continue.");
        }

        /// <summary>
        /// Rewinds to Position 0 by restoring the full source; LastRead is kept.
        /// </summary>
        public void Reset()
        {
            this.CurrentString = this.OriginalString;
        }

        #endregion

        /// <summary>
        /// Returns only the unread part.
        /// </summary>
        public override string ToString()
        {
            return this.CurrentString;
        }
    }
}
