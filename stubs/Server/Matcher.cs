// Stand-in server: comparisons of search and recipient filter clauses, and their grouping.
using Elvetix.Contracts.Data.Search;
using Newtonsoft.Json.Linq;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;

namespace ElriNor.StandinServer
{
    public static class Matcher
    {
        public class Term
        {
            public SearchLogicalOperator Op;
            public int Left, Right;
            public bool Value;
        }

        /// <summary>Clauses joined by AND/OR with their parentheses; AND binds tighter than OR.</summary>
        public static bool Evaluate(IEnumerable<Term> terms)
        {
            var tokens = new List<string>();
            foreach (var t in terms)
            {
                if (tokens.Count > 0) tokens.Add(t.Op == SearchLogicalOperator.Or ? "|" : "&");
                for (int i = 0; i < t.Left; i++) tokens.Add("(");
                tokens.Add(t.Value ? "T" : "F");
                for (int i = 0; i < t.Right; i++) tokens.Add(")");
            }
            if (tokens.Count == 0) return true;
            int pos = 0;
            return Or(tokens, ref pos);
        }

        static bool Or(List<string> tk, ref int pos)
        {
            bool v = And(tk, ref pos);
            while (pos < tk.Count && tk[pos] == "|") { pos++; v = And(tk, ref pos) | v; }
            return v;
        }

        static bool And(List<string> tk, ref int pos)
        {
            bool v = Atom(tk, ref pos);
            while (pos < tk.Count && tk[pos] == "&") { pos++; v = Atom(tk, ref pos) & v; }
            return v;
        }

        static bool Atom(List<string> tk, ref int pos)
        {
            if (pos >= tk.Count) return true;
            var t = tk[pos++];
            if (t != "(") return t == "T";
            bool v = Or(tk, ref pos);
            if (pos < tk.Count && tk[pos] == ")") pos++;
            return v;
        }

        /// <summary>
        /// Compares a stored value with a criterion. A list criterion matches when any entry does
        /// (for the negated comparisons: when none does). Numbers and dates compare as such.
        /// </summary>
        public static bool Compare(object value, SearchComparisonType type, object target)
        {
            var text = value == null ? "" : value is DateTime ? ((DateTime)value).ToString("o") : Convert.ToString(value, CultureInfo.InvariantCulture);
            switch (type)
            {
                case SearchComparisonType.IsEmpty: return text.Length == 0;
                case SearchComparisonType.NotIsEmpty: return text.Length > 0;
                case SearchComparisonType.NotEquals: return !Compare(value, SearchComparisonType.Equals, target);
                case SearchComparisonType.NotContains: return !Compare(value, SearchComparisonType.Contains, target);
                case SearchComparisonType.NotStartsWith: return !Compare(value, SearchComparisonType.StartsWith, target);
                case SearchComparisonType.NotEndsWith: return !Compare(value, SearchComparisonType.EndsWith, target);
                case SearchComparisonType.NotLike: return !Compare(value, SearchComparisonType.Like, target);
            }
            var targets = Values(target);
            if (targets.Count == 0) return true;
            return targets.Any(t => CompareOne(value, text, type, t));
        }

        static List<object> Values(object target)
        {
            if (target is JToken) target = ((JToken)target).ToObject<object>();
            if (target is JArray) return ((JArray)target).Select(x => ((JValue)x).Value).ToList();
            if (target is string || !(target is IEnumerable)) return target == null ? new List<object>() : new List<object> { target };
            return ((IEnumerable)target).Cast<object>().ToList();
        }

        static bool CompareOne(object value, string text, SearchComparisonType type, object target)
        {
            var t = target is DateTime ? ((DateTime)target).ToString("o") : Convert.ToString(target, CultureInfo.InvariantCulture);
            int order;
            DateTime d1, d2;
            double n1, n2;
            if (value is DateTime && (target is DateTime || DateTime.TryParse(t, CultureInfo.InvariantCulture, DateTimeStyles.None, out d2)))
            {
                d1 = ((DateTime)value).ToUniversalTime();
                d2 = target is DateTime ? ((DateTime)target).ToUniversalTime() : DateTime.Parse(t, CultureInfo.InvariantCulture).ToUniversalTime();
                order = d1.CompareTo(d2);
            }
            else if (double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out n1) && double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, out n2))
                order = n1.CompareTo(n2);
            else
                order = string.Compare(text, t, StringComparison.OrdinalIgnoreCase);
            switch (type)
            {
                case SearchComparisonType.GreaterThan: return order > 0;
                case SearchComparisonType.GreatherThanOrEquals: return order >= 0;
                case SearchComparisonType.LessThan: return order < 0;
                case SearchComparisonType.LessThanOrEquals: return order <= 0;
                case SearchComparisonType.Contains: return text.IndexOf(t, StringComparison.OrdinalIgnoreCase) >= 0;
                case SearchComparisonType.StartsWith: return text.StartsWith(t, StringComparison.OrdinalIgnoreCase);
                case SearchComparisonType.EndsWith: return text.EndsWith(t, StringComparison.OrdinalIgnoreCase);
                case SearchComparisonType.Like: return Like(text, t);
                default: return order == 0;
            }
        }

        /// <summary>SQL LIKE: % or * for any run, _ or ? for one character.</summary>
        public static bool Like(string text, string pattern)
        {
            var rx = "^" + Regex.Escape(pattern).Replace("%", ".*").Replace("\\*", ".*").Replace("_", ".").Replace("\\?", ".") + "$";
            return Regex.IsMatch(text ?? "", rx, RegexOptions.IgnoreCase | RegexOptions.Singleline);
        }
    }
}
