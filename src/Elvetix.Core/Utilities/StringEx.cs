/*
 * String helpers: rendering control characters as bracketed tags, counting and case-aware
 * replacing of substrings, regex tests for numbers, letters and case, joining sequences and
 * dictionaries into text, hex and file-size formatting, and SecureString building. Many methods
 * guard null or empty input first, but what they return then differs per method.
 * ConvertWhitespacesToReadable relies on GetPrintingString, IsPalindrome on Reverse, IsLowerCase
 * on IsNullOrWhiteSpace, and the Join overloads all end in the four-argument form.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Security;
using System.Text.RegularExpressions;

namespace Elvetix.Core.Utilities
{
    public static class StringEx
    {
        #region "ASCII (1 - 127) Functions"

        /// <summary>
        /// Returns the UTF-16 code unit value, which is not limited to the ASCII range.
        /// </summary>
        public static int AscW(char character)
        {
            return (int)character;
        }


        /// <summary>
        /// Counts non-overlapping matches, each search resuming after the previous hit: for "aaaa"
        /// and "aa" the hits are at 0 and 2, giving 2. IndexOf here compares with the current
        /// culture.
        /// </summary>
        public static int GetNumberOfOccurrences(string source, string substringToLookFor)
        {
            if (string.IsNullOrEmpty(source) || string.IsNullOrEmpty(substringToLookFor))
            {
                return 0;
            }

            int i = 0;
            int numOcc = 0;

            while ((i < source.Length) &&
                   ((i = source.IndexOf(substringToLookFor, i)) != -1))
            {
                numOcc += 1;

                i += substringToLookFor.Length;
            }

            return numOcc;
        }

        public static string ConvertWhitespacesToReadable(string text)
        {
            if (text == null)
                return null;

            string readableText = "";

            foreach (char c in text)
            {
                // Surrogate halves pass through as they are, because char.ConvertToUtf32 in
                // GetPrintingString throws on a lone surrogate.
                readableText += char.IsSurrogate(c) ? c.ToString() : GetPrintingString(c);
            }

            return readableText;
        }

        /// <summary>
        /// Maps tab, line feed, vertical tab, form feed, carriage return and the four separator
        /// controls 0x1C–0x1F to tags such as "[TAB]"; any other character comes back as itself.
        /// </summary>
        public static string GetPrintingString(char c)
        {
            int asc = char.ConvertToUtf32(c.ToString(), 0);

            switch (asc)
            {
                case (int)'\t':
                    return "[TAB]";
                case (int)'\n':
                    return "[LF]";
                case (int)'\v':
                    return "[VT]";
                case (int)'\f':
                    return "[FF]";
                case (int)'\r':
                    return "[CR]";
                case (int)'\u001C':
                    return "[FS]"; // File serparator
                case (int)'\u001D':
                    return "[GS]"; // Group serparator
                case (int)'\u001E':
                    return "[RS]"; // Record serparator
                case (int)'\u001F':
                    return "[US]"; // Unit serparator
                default:
                    return c.ToString();
            }
        }

        /// <summary>
        /// Unlike GetPrintingString, vertical tab and form feed are not counted here; only tab, LF,
        /// CR and 0x1C–0x1F return true.
        /// </summary>
        public static bool IsNonPrinting(char c)
        {
            int iAscii = char.ConvertToUtf32(c.ToString(), 0);

            switch (iAscii)
            {
                case 9:     // '\t' tab
                case 10:    // '\n' A line-feed.
                case 13:    // '\r' A carriage-return.
                case 28:    // File Serparator
                case 29:    // Group Serparator
                case 30:    // Record Serparator
                case 31:    // Unit Serparator
                    return true;

            }

            return false;
        }

        #endregion

        /// <summary>
        /// Dictionary to string. Keys and values are seperated by a colon followed by two spaces and all key value pairs by a new line.
        /// </summary>
        public static string DictionaryToString<TKey, TValue>(IDictionary<TKey, TValue> dictionary)
        {
            return DictionaryToString<TKey, TValue>(dictionary, ":  ", Environment.NewLine, string.Empty);
        }

        /// <summary>
        /// Pairs follow the dictionary's enumeration order and each ends with keySeperatorString,
        /// so the output ends with a separator: {a:1, b:null} with the defaults gives "a:  1",
        /// newline, "b:  ", newline. A null dictionary gives null.
        /// </summary>
        public static string DictionaryToString<TKey, TValue>(IDictionary<TKey, TValue> dictionary, string keyValueSeperatorString, string keySeperatorString, string nullValueString)
        {
            if (dictionary == null)
                return null;

            if (keyValueSeperatorString == null)
                throw new ArgumentNullException("keyValueSeperatorString");

            if (keySeperatorString == null)
                throw new ArgumentNullException("keySeperatorString");

            string sb = "";

            foreach (KeyValuePair<TKey, TValue> kvp in dictionary)
            {
                sb += kvp.Key.ToString() + keyValueSeperatorString + (kvp.Value != null ? kvp.Value.ToString() : nullValueString) + keySeperatorString;
            }

            return sb;
        }

        /// <summary>
        /// Uses the Unicode letter and number categories, so "é²" passes while spaces, punctuation
        /// and empty input fail.
        /// </summary>
        public static bool IsValidAlphaNumeric(string inputStr)
        {
            if (string.IsNullOrEmpty(inputStr))
            {
                return false;
            }

            // Check each character to see if it's a letter or a number.
            for (int i = 0; i < inputStr.Length; i++)
            {
                if (!char.IsLetter(inputStr[i]) &&
                    !char.IsNumber(inputStr[i]))
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Accepts an optional sign, digits that may contain commas, an optional decimal part and
        /// an exponent only with an explicit sign: "1,000.5", ".5" and "1e+5" match, "1e5" does
        /// not.
        /// </summary>
        public static bool IsNumeric(string value)
        {
			// From RegExLib.com
            const string pattern = @"(^[-+]?\d[,\d]*\.?\d*([Ee][-+]\d*)?$)|(^[-+]?[,\d]*\.\d+([Ee][-+]\d*)?$)";

            return System.Text.RegularExpressions.Regex.IsMatch(value, pattern,
              System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Compiled | System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace);
        }

		/// <summary>
		/// Only an optional minus followed by digits; a leading plus, spaces or a decimal point
		/// fail.
		/// </summary>
		public static bool IsIntegerNumeric(string value)
		{
			// From Stack OverFlow
			const string pattern = "^-?\\d+$";

			return System.Text.RegularExpressions.Regex.IsMatch(value, pattern,
			  System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace);
		}

        /// <summary>
        /// Converts a byte to a string of hex values
        /// </summary>
        /// <param name="buffer">Byte array.</param>
        public static string ByteArrayToString(byte[] buffer)
        {
            // Each byte becomes two uppercase hex digits with no separator, e.g. {0x0A, 0xFF}
            // gives "0AFF"; an empty array gives an empty string.
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
         
            foreach (byte b in buffer)
            {
                sb.Append(b.ToString("X2")); // X is for hexadecimal, 2 is the number of digits.
            }

            return sb.ToString();
        }

        /// <summary>
        /// Reverses UTF-16 code units one by one; null and empty come back unchanged.
        /// </summary>
        public static string Reverse(string str)
        {
            if (string.IsNullOrEmpty(str))
            {
                return str;
            }

            List<char> l = new List<char>(str.ToCharArray());

            l.Reverse();

            return new string(l.ToArray());
        }

        /// <summary>
        /// Compares with the reverse ignoring case ordinally, so "Abba" is a palindrome; null or
        /// empty is not.
        /// </summary>
        public static bool IsPalindrome(string str)
        {
            if (string.IsNullOrEmpty(str))
            {
                return false;
            }

            string reverse = Reverse(str);

            return str.Equals(reverse, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// True as soon as any ASCII capital A–Z occurs, so "aB" gives true and "É" false; null or
        /// empty gives false.
        /// </summary>
        public static bool IsUpperCase(string str)
        {
            if (string.IsNullOrEmpty(str))
            {
                return false;
            }

            const string pattern = "[A-Z]";

            return System.Text.RegularExpressions.Regex.IsMatch(str, pattern);
        }

        /// <summary>
        /// Null, empty and whitespace-only input return true; otherwise true when any ASCII a–z
        /// occurs, so "Ab" also gives true.
        /// </summary>
        public static bool IsLowerCase(string str)
        {
            if (IsNullOrWhiteSpace(str))
            {
                return true;
            }

            str = str.Trim();

            const string pattern = "[a-z]";

            return System.Text.RegularExpressions.Regex.IsMatch(str, pattern);
        }

        public static string RemoveAllWhiteSpace(string str)
        {
            return ReplaceWhiteSpace(str, "");
        }

        /// <summary>
        /// Each whitespace character is replaced on its own, so two spaces become two copies of
        /// replacementValue.
        /// </summary>
        public static string ReplaceWhiteSpace(string str, string replacementValue)
        {
            if (string.IsNullOrEmpty(str))
            {
                return str;
            }

            const string pattern = @"\s";

            return System.Text.RegularExpressions.Regex.Replace(str, pattern, replacementValue);
        }

        public static bool IsAlphabetic(string str)
        {
            if (string.IsNullOrEmpty(str))
            {
                return false;
            }

            const string pattern = "[a-zA-Z]";

            return System.Text.RegularExpressions.Regex.IsMatch(str, pattern);
        }

        /// <summary>
        /// Null or empty input yields null rather than an empty SecureString; otherwise the result
        /// is made read-only before it is returned.
        /// </summary>
        public static SecureString ToSecureString(this string value)
        {
            SecureString ss = null;

            if (!string.IsNullOrEmpty(value))
            {
                ss = new SecureString();

                foreach (char c in value)
                {
                    ss.AppendChar(c);
                }

                ss.MakeReadOnly();
            }

            return ss;
        }

        public static bool IsNullOrWhiteSpace(string value)
        {
            if (value == null)
            {
                return true;
            }

            return value.Trim().Equals(string.Empty);
        }

        public static string Join<T>(IEnumerable<T> collection)
        {
            return Join(collection, false, string.Empty, "\r\n");
        }

        /// <summary>
        /// Null items become empty text between separators, since appending a null string adds
        /// nothing.
        /// </summary>
        public static string Join<T>(IEnumerable<T> collection, string separator)
        {
            return Join(collection, false, null, separator);
        }

        public static string Join<T>(IEnumerable<T> collection, string nullStringValue, string separator)
        {
            return Join(collection, false, nullStringValue, separator);
        }

        /// <summary>
        /// Appends each item followed by the separator, then cuts the final separator: ["a", null,
        /// "b"] with "-" for nulls and "," gives "a,-,b". With bIgnoreNulls a null adds neither
        /// text nor separator; an empty collection gives "".
        /// </summary>
        public static string Join<T>(IEnumerable<T> collection, bool bIgnoreNulls, string nullStringValue, string separator)
        {
            // This is to maintain parity with string.Join with a null array.
            if (collection == null)
            {
                return "";
            }
           
            if (separator == null)
                throw new ArgumentNullException("separator");

            System.Text.StringBuilder strBuilder = new System.Text.StringBuilder();

            foreach (T item in collection)
            {
                if (item == null)
                {
                    if (bIgnoreNulls)
                        continue;

                    strBuilder.Append(nullStringValue);
                }
                else
                {
                    strBuilder.Append(item.ToString());
                }

                strBuilder.Append(separator);
            }
            
            // Remove final delimiter
            if (strBuilder.Length >= separator.Length)
            {
                strBuilder.Remove(strBuilder.Length - separator.Length, separator.Length);
            }

            return strBuilder.ToString();
        }

		/// <summary>
		/// The negative lookbehind converts only line feeds not already preceded by a carriage
		/// return: "a\nb\r\nc" becomes "a\r\nb\r\nc".
		/// </summary>
		public static string ReplaceWithWindowsNewLines(string value)
		{
			return Regex.Replace(value, @"(?<!\r)\n", "\r\n");
		}

        public static string ToFileSize(this int source)
        {
            return ToFileSize(System.Convert.ToInt64(source));
        }

        /// <summary>
        /// Picks the largest binary unit the size reaches and rounds to two decimals: 1536 gives
        /// 1.5 KB, 1048576 gives "1 MB", 500 gives "500 Bytes"; numbers are formatted with the
        /// current culture.
        /// </summary>
        public static string ToFileSize(this long source)
        {
            var l = System.Convert.ToDouble(source);

            if (l >= Math.Pow(1024, 3))
            {
                return Math.Round(l / Math.Pow(1024, 3), 2) + " GB";
            }
            else if (l >= Math.Pow(1024, 2))
            {
                return Math.Round(l / Math.Pow(1024, 2), 2) + " MB";
            }
            else if (l >= 1024)
            {
                return Math.Round(l / 1024, 2) + " KB";
            }

            return l + " Bytes";
        }

        /// <summary>
        /// Replaces every match under the given comparison, resuming just past the inserted text so
        /// newValue is never rescanned: "a" to "b" in "aAa" under OrdinalIgnoreCase gives "bbb".
        /// Null or empty input or oldValue returns the original.
        /// </summary>
        public static string Replace(string originalString, string oldValue, string newValue, StringComparison comparisonType)
        {
            if (String.IsNullOrEmpty(originalString))
                return originalString;

            if (String.IsNullOrEmpty(oldValue))
                return originalString;

            int startIndex = 0;
            while (true)
            {
                startIndex = originalString.IndexOf(oldValue, startIndex, comparisonType);
                if (startIndex == -1)
                    break;

                originalString = originalString.Substring(0, startIndex) + newValue + originalString.Substring(startIndex + oldValue.Length);

                startIndex += newValue.Length;
            }

            return originalString;
        }
    }
}
