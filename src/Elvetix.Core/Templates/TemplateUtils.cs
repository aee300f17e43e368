/*
 * Static helpers for testing and converting template values and for inspecting raw template text.
 * IsEmpty defines emptiness across null, DBNull, strings, data tables and collections, and
 * ToBoolean builds on it. IsInsideCommand and GetOuterCommand scan template text around a position
 * for brace markers. TryGetIndexerValue reads a[i]-style values by reflection, using
 * GetIndexerProperties and falling back to arrays. CreateDynamicDelegate wraps a MethodInfo in a
 * matching Action or Func type.
 */
using System;
using System.Collections;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Linq.Expressions;

using Elvetix.Core.Lexer;

namespace Elvetix.Core.Templates
{
    public static class TemplateUtils
    {
        /// <summary>
        /// Empty means null, DBNull, "", a collection or DataTable with no items or rows, or a
        /// DataSet whose tables are all empty; whitespace-only strings and other objects count as
        /// non-empty.
        /// </summary>
        public static bool IsEmpty(object value)
        {
            if (value == null || Convert.IsDBNull(value) || (value is string && Convert.ToString(value) == string.Empty))
            {
                return true;
            }

            if (value is DataSet)
            {
                DataSet ds = (DataSet)value;
                // A DataSet with no tables skips this block and reaches the final return false.
                if (ds.Tables.Count >= 1)
                {
                    foreach (DataTable dt in ds.Tables)
                    {
                        if (!IsEmpty(dt))
                        {
                            return false;
                        }
                    }
                    return true;
                }
            }
            else if (value is DataTable)
            {
                return ((DataTable)value).Rows.Count <= 0;
            }
            else if (value is ICollection)
            {
                return ((ICollection)value).Count <= 0;
            }

            return false;
        }

        public static bool ToBoolean(object value)
        {
            if (IsEmpty(value))
            {
                return false;
            }

            // Non-empty values go through Convert.ToBoolean, so "true" and 1 give true, while
            // "yes" throws FormatException and a non-empty list, not being IConvertible, throws
            // InvalidCastException.
            return Convert.ToBoolean(value);
        }

        public static bool IsEmptyOrWhitespace(string value)
        {
            return string.IsNullOrEmpty(value) || string.IsNullOrEmpty(value.Trim());
        }

        public static string DecodeTemplateString(string value)
        {
            if (string.IsNullOrEmpty(value))
            {
                return value;
            }

            // Only the backslash-quote escape is undone: say \"hi\" becomes say "hi", and other
            // backslashes stay.
            return value.Replace("\\\"", '"'.ToString());
        }

        public static int GetLineNumber(string text, int position)
        {
            var sr = new StringReader2(text);
            sr.Position = position;

            return sr.LineNumber;
        }

        /// <summary>
        /// Tracks openings ("{{{" or "{{", each counting once) minus closings ("}}}" or "}}") seen
        /// before position; non-zero means inside. Triple markers are tested first so "{{{" is not
        /// read as "{{" plus a stray '{'. For "a {{b}} c", position 4 ('b') sees a count of 1 and
        /// returns true, and position 8 ('c') sees 0 and returns false. If the scan ends before
        /// reaching position, the result is false.
        /// </summary>
        public static bool IsInsideCommand(string text, int position)
        {
            if (string.IsNullOrEmpty(text))
            {
                return false;
            }

            var sr = new StringReader2(text);

            int counter = 0;
            do
            {
                // Checked before each step; a marker straddling position is consumed whole, so
                // position 3 in the example also counts as inside.
                if (sr.Position >= position)
                {
                    return counter != 0;
                }

                if (sr.StartsWith("{{{"))
                {
                    sr.Read("{{{".Length);
                    counter++;
                }
                else if (sr.StartsWith("{{"))
                {
                    sr.Read("{{".Length);
                    counter++;
                }
                else if (sr.StartsWith("}}}"))// end no escape
                {
                    sr.Read("}}}".Length);
                    counter--;
                }
                else if (sr.StartsWith("}}"))
                {
                    sr.Read("}}".Length);
                    counter--;
                }
                else
                {
                    sr.ReadChar();
                }
            } while (!sr.IsEnd);

            return false; 
        }
        /// <summary>
        /// Walks left from position to the first run of '{' and passes that run's leftmost index as
        /// the start to TemplateParser.GetNextCommandToken. For "ab {{x}}" and position 5, indices
        /// 4 and 3 are braces and index 2 is not, so start is 3. With no brace, or a run reaching
        /// index 0, start stays 0.
        /// </summary>
        public static TemplateParser.TemplateToken GetOuterCommand(string text, int position)
        {
            int start = 0;

            // find the first { starting at the left of position
            var sr = new StringReader2(text);
            sr.Position = position;
            bool foundEndOfCommand = false; // track if we've gone through a command to stop { inside of a command 
            for (int i = position; i >= 0; i--)
            {
                if (text[i] == '{')
                {
                    foundEndOfCommand = true;
                }
                if (foundEndOfCommand && text[i] != '{')
                {
                    start = i + 1;
                    break;
                }
            }

            return TemplateParser.GetNextCommandToken(text, start);
        }

        /// <summary>
        /// Collects public properties that take index parameters, such as Item on lists and
        /// dictionaries, and returns null rather than an empty array when there are none;
        /// TryGetIndexerValue checks for that null.
        /// </summary>
        public static PropertyInfo[] GetIndexerProperties(Type type)
        {
            var indexers = new System.Collections.Generic.List<PropertyInfo>();

            foreach (var property in type.GetProperties())
            {
                if (property.GetIndexParameters().Length > 0)
                {
                    indexers.Add(property);
                }
            }

            if (indexers.Count > 0)
            {
                return indexers.ToArray();
            }

            return null;
        }
        /// <summary>
        /// value and indexer must be non-null, since both are asked for GetType. Only one-parameter
        /// indexers are tried: first one whose parameter type equals the indexer's type, then one
        /// it is assignable to, e.g. an object key accepting an int. Arrays expose no indexer
        /// property, so they fall to Array.GetValue with Convert.ToInt32, and index "2" reads
        /// element 2. Exceptions raised inside a getter surface wrapped by reflection.
        /// </summary>
        public static bool TryGetIndexerValue(object value, object indexer, out object result)
        {
            result = null;

            // find Indexer properties
            var properties = GetIndexerProperties(value.GetType());

            if (properties == null && !value.GetType().IsArray)
            {
                return false;
            }
            if (properties != null)
            {

                // first try to get via Exact Type enumerable[indexer.GetType()]
                foreach (var prop in properties)
                {
                    var parameters = prop.GetIndexParameters();
                    if (parameters.Length <= 1 && parameters[0].ParameterType.Equals(indexer.GetType()))
                    {
                        result = prop.GetValue(value, new object[] { indexer });
                        return true;
                    }
                }

                // next try via assignable eg. IEnumerable[int] vs. List[object]
                foreach (var prop in properties)
                {
                    var parameters = prop.GetIndexParameters();
                    if (parameters.Length <= 1 && parameters[0].ParameterType.IsAssignableFrom(indexer.GetType()))
                    {
                        result = prop.GetValue(value, new object[] { indexer });
                        return true;
                    }
                }
            }

            //try to coerce into an Array
            if (value.GetType().IsArray)
            {
                result = ((Array)value).GetValue(Convert.ToInt32(indexer));
                return true;
            }

            return false;
        }

        /// <summary>
        /// null gives "", strings pass unchanged, a DataTable gives its WriteXml output, and other
        /// non-row values go through Convert.ToString. A DataRow becomes one "Column: value" line
        /// per column with each cell converted recursively: Id=1 and a DBNull Name give "Id: 1" and
        /// "Name: ", each ending in Environment.NewLine.
        /// </summary>
        public static string ConvertToString(object value)
        {
            if (value == null)
            {
                return string.Empty;
            }

            string result = string.Empty;

            if (value is string)
            {
                return (string)value;
            }

            if (value is DataRow)
            {
                DataRow dr = (DataRow)value;
                DataTable table = dr.Table;

                foreach (DataColumn col in table.Columns)
                {
                    result += col.ColumnName + ": " + ConvertToString(dr[col]) + Environment.NewLine;
                }
            }
            else if (value is DataTable)
            {
                DataTable dt = (DataTable)value;
                System.IO.StringWriter sw = new System.IO.StringWriter();

                dt.WriteXml(sw);
                return sw.ToString();
            }
            else
            {
                // default
                return Convert.ToString(value);
            }

            return result;
        }

        /// <summary>
        /// Builds the delegate type from the method's parameter types, adding the return type last
        /// for non-void methods: int Add(int, int) gets Func&lt;int, int, int&gt; and void
        /// Log(string) gets Action&lt;string&gt;. A null target creates the delegate without a
        /// bound instance.
        /// </summary>
        public static Delegate CreateDynamicDelegate(MethodInfo mi, object target)
        {
            if (mi == null)
            {
                throw new ArgumentNullException("mi");
            }

            Type delegateType;

            var typeArgs = mi.GetParameters().Select(p => p.ParameterType).ToList();

            // void (Action)
            if (mi.ReturnType == typeof(void))
            {
                delegateType = Expression.GetActionType(typeArgs.ToArray());
            }
            // non-void (Func)
            else
            {
                typeArgs.Add(mi.ReturnType);
                delegateType = Expression.GetFuncType(typeArgs.ToArray());
            }

            return target != null ? Delegate.CreateDelegate(delegateType, target, mi) : Delegate.CreateDelegate(delegateType, mi);
        }

        public static bool IsNumeric(string value)
        {
            if (IsEmptyOrWhitespace(value))
            {
                return false;
            }

            // Digits only: "123" passes, while "-5", "1.5" and " 12" do not.
            return Regex.IsMatch(value, @"^\d+$");
        }

        public static bool IsDateTime(string value)
        {
            DateTime result;
            return DateTime.TryParse(value, out result);
        }

        /// <summary>
        /// Covers the eleven numeric TypeCodes, not Char or Boolean, and Nullable&lt;T&gt; of them
        /// through recursion. Type.GetTypeCode reports an enum's underlying type, so enum types
        /// count as numeric too.
        /// </summary>
        public static bool IsNumericType(Type type)
        {
            if (type == null) return false;

            switch (Type.GetTypeCode(type))
            {
                case TypeCode.Byte:
                case TypeCode.Decimal:
                case TypeCode.Double:
                case TypeCode.Int16:
                case TypeCode.Int32:
                case TypeCode.Int64:
                case TypeCode.SByte:
                case TypeCode.Single:
                case TypeCode.UInt16:
                case TypeCode.UInt32:
                case TypeCode.UInt64:
                    return true;
                case TypeCode.Object:
                    if (type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>))
                    {
                        return IsNumericType(Nullable.GetUnderlyingType(type));
                    }
                    return false;
            }

            return false;
        }
    }
}
