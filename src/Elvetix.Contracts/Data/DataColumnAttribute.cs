/*
 * Copies values between objects and data rows by reflection: each public field or property marked
 * with this attribute names a column, and static helpers move values in either direction.
 * SetDataRow reads an object's members into a DataRow, and SetObject fills an object from a
 * DataRow or from the current record of an IDataReader. Both directions share ToValue, which turns
 * null and DBNull into a chosen null value and converts everything else to the destination type.
 * Array members spread over numbered columns made of ColumnName followed by each index from
 * MinArrayIndex to MaxArrayIndex.
 */
using System;
using System.Data;
using System.Reflection;
using System.Linq;

namespace Elvetix.Contracts.Data
{
    /// <summary>
    /// Represents a mapping from a DataRow column on a DataRow onto a field or property
    /// on an object(used by the ModelRecordSet(or record sets based upon it).
    /// </summary>
    [AttributeUsage(AttributeTargets.Property | AttributeTargets.Field)]
    public class DataColumnAttribute : Attribute
    {
        /// <summary>
        /// Column name, or for array members the prefix that each index is appended to.
        /// </summary>
        string _columnName;
        /// <summary>
        /// Inclusive index range for array members; both default to zero, so an unconfigured array
        /// maps only element 0, to ColumnName followed by "0".
        /// </summary>
        int _minArrayIndex, _maxArrayIndex;
        /// <summary>
        /// Substituted when a string member would receive an empty string; applied only in
        /// ToObjectValue, on the row-to-object path.
        /// </summary>
        string _emptyStringValue = string.Empty;

        public DataColumnAttribute(string columnName)
        {
            _columnName = columnName;
        }

        public string ColumnName
        {
            get
            {
                return _columnName;
            }
            set
            {
                _columnName = value;
            }
        }

        /// <summary>
        /// When using more than one, you're able to map object arrays into
        /// sequentially numbered columns on data rows.
        /// </summary>
        public int MinArrayIndex
        {
            get
            {
                return _minArrayIndex;
            }
            set
            {
                _minArrayIndex = value;
            }
        }

        /// <summary>
        /// When using more than one, you're able to map object arrays into
        /// sequentially numbered columns on data rows.
        /// Specify the maximum array index to  be used, this column must not be less than the min array index
        /// </summary>
        public int MaxArrayIndex
        {
            get
            {
                return _maxArrayIndex;
            }
            set
            {
                _maxArrayIndex = value;
            }
        }

        /// <summary>
        /// If your DB value is empty and you're expecting an empty string,
        /// Set this value to whatever you wish for empty strings to equal.
        /// The default is a string.empty
        /// </summary>
        public string EmptyStringValue
        {
            get
            {
                return _emptyStringValue;
            }
            set
            {
                _emptyStringValue = value;
            }
        }

        /// <summary>
        /// Copies each attributed member of value into dr, converting to the column's DataType;
        /// members whose column is absent from the table are skipped. value must not be null, since
        /// its runtime type drives the reflection.
        /// </summary>
        public static void SetDataRow(DataRow dr, object value)
        {
            Type t = value.GetType();
            // Public fields and properties of the runtime type are scanned together in one
            // sequence.
            foreach (ICustomAttributeProvider mi in t.GetFields().ToList<ICustomAttributeProvider>().Union(t.GetProperties()))
            {
                DataColumnAttribute[] attrs = (DataColumnAttribute[])mi.GetCustomAttributes(typeof(DataColumnAttribute), true);
                if(attrs == null || attrs.Length == 0)
                    continue;

                // Only the first matching attribute counts when a member carries more than one.
                DataColumnAttribute attr = attrs[0];
                string column = attr.ColumnName;

                object val = null;
                if (mi is FieldInfo)
                    val = ((FieldInfo)mi).GetValue(value);
                else if (mi is PropertyInfo)
                    val = ((PropertyInfo)mi).GetValue(value, null);

                object dbVal = null;
                // An array value is written one element per numbered column; with ColumnName
                // "Score", MinArrayIndex 1 and MaxArrayIndex 3 the columns are Score1, Score2 and
                // Score3, each taking the element at the same index.
                if (val != null && val.GetType().IsArray)
                {
                    Array arr = (Array)val;
                    for(int i = attr.MinArrayIndex; i <= attr.MaxArrayIndex; i++)
                    {
                        column = attr.ColumnName + i.ToString();
                        // Numbered columns missing from the table are skipped, so the range may be
                        // wider than the columns actually present.
                        if (SourceFieldExists(dr, column))
                        {
                            Type destType = dr.Table.Columns[column].DataType;
                            val = arr.GetValue(i);
                            dbVal = ToDatabaseValue(destType, val);
                            dr[column] = dbVal;
                        }
                    }
                }
                else
                {
                    // A null member value reaches the row as DBNull.Value through ToDatabaseValue.
                    if (dr.Table.Columns.Contains(column))
                    {
                        dbVal = ToDatabaseValue(dr.Table.Columns[column].DataType, val);
                        dr[column] = dbVal;
                    }
                }
            }
        }

        /// <summary>
        /// Creates a TObj with its parameterless constructor and then fills it from the row through
        /// the DataRow overload.
        /// </summary>
        public static TObj SetObject<TObj>(DataRow drSource)
        {
            TObj objDest = System.Activator.CreateInstance<TObj>();
            SetObject(objDest, drSource);
            return objDest;
        }

        /// <summary>
        /// Shared by both SetObject overloads: source is an IDataReader or a DataRow, and each
        /// attributed member whose column exists in source receives the converted value. Members
        /// whose column is missing keep whatever value they already had.
        /// </summary>
        static void SetObjectInternal(object destObject, object source)
        {
            Type t = destObject.GetType();
            foreach (ICustomAttributeProvider mi in t.GetFields().ToList<ICustomAttributeProvider>().Union(t.GetProperties()))
            {
                DataColumnAttribute[] attrs = (DataColumnAttribute[])mi.GetCustomAttributes(typeof(DataColumnAttribute), true);
                if(attrs == null || attrs.Length == 0)
                    continue;

                DataColumnAttribute attr = attrs[0];
                string column = attr.ColumnName;
                // Decides below between filling an existing array element by element and assigning
                // the whole member.
                bool bWritable = true;

                Type destType = null;
                if (mi is FieldInfo)
                {
                    destType = ((FieldInfo)mi).FieldType;
                    // A readonly field counts as not writable.
                    bWritable = !((FieldInfo)mi).IsInitOnly;
                }
                else if (mi is PropertyInfo)
                {
                    PropertyInfo pi = (PropertyInfo)mi;
                    destType = pi.PropertyType;
                    bWritable = pi.CanWrite;
                }

                object val = null;
                object objVal = null;
                // Array members are filled element by element only when the member is read-only
                // (a readonly field or a property without a setter), so the array must already
                // exist with enough slots. A writable array member instead goes through the
                // single-column branch using the bare column name.
                if (destType.IsArray && !bWritable)
                {
                    // Elements are converted to the array's element type, not to the array type.
                    destType = destType.GetElementType();
                    for (int i = attr.MinArrayIndex; i <= attr.MaxArrayIndex; i++)
                    {
                        column = attr.ColumnName + i.ToString();
                        if (SourceFieldExists(source, column))
                        {
                            val = GetSourceValue(source, column);
                            objVal = ToObjectValue(destType, val, attr);
                            // The existing array is read from the member and its element at index
                            // i is replaced in place.
                            if (mi is FieldInfo)
                                ((Array)((FieldInfo)mi).GetValue(destObject)).SetValue(objVal, i);
                            else if (mi is PropertyInfo)
                                ((Array)((PropertyInfo)mi).GetValue(destObject, null)).SetValue(objVal, i);
                        }
                    }
                }
                else
                {
                    // A missing column leaves the member unchanged rather than clearing it.
                    if (SourceFieldExists(source, column))
                    {
                        val = GetSourceValue(source, column);
                        objVal = ToObjectValue(destType, val, attr);

                        if (mi is FieldInfo)
                            ((FieldInfo)mi).SetValue(destObject, objVal);
                        else if (mi is PropertyInfo)
                            ((PropertyInfo)mi).SetValue(destObject, objVal, null);
                    }
                }
            }
        }

        /// <summary>
        /// Values come from the record the reader is currently on.
        /// </summary>
        public static void SetObject(object destObject, IDataReader rdrSource)
        {
            SetObjectInternal(destObject, rdrSource);
        }

        public static void SetObject(object destObject, DataRow drSource)
        {
            SetObjectInternal(destObject, drSource);
        }

        /// <summary>
        /// Reports whether source has a column named fieldName. A reader is probed with GetOrdinal,
        /// and its IndexOutOfRangeException for an unknown name becomes false; a DataRow defers to
        /// its table's column collection. A null source raises ArgumentException, and any other
        /// source type raises NotSupportedException.
        /// </summary>
        static bool SourceFieldExists(object source, string fieldName)
        {
            if (source == null)
                throw new ArgumentException("source");

            if (source is IDataReader)
            {
                try
                {
                    return (((IDataReader)source).GetOrdinal(fieldName) >= 0);
                }
                catch(IndexOutOfRangeException)
                {
                    return false;
                }
            }
            else if (source is DataTable)
            {
                return ((DataTable)source).Columns.Contains(fieldName);
            }
            else if (source is DataRow)
            {
                return SourceFieldExists(((DataRow)source).Table, fieldName);
            }
            else
                throw new NotSupportedException("Invalid DataSource Type: " + source.GetType().Name);
        }

        /// <summary>
        /// Fetches the raw value of fieldName from the reader's current record or from the row;
        /// both callers check SourceFieldExists first.
        /// </summary>
        static object GetSourceValue(object source, string fieldName)
        {
            if (source == null)
                throw new ArgumentException("source");

            if (source is IDataReader)
            {
                IDataReader rdr = (IDataReader)source;
                return rdr.GetValue(rdr.GetOrdinal(fieldName));
            }
            else if (source is DataRow)
            {
                return ((DataRow)source)[fieldName];
            }
            else
                throw new NotSupportedException("Invalid DataSource Type: " + source.GetType().Name);
        }

        /// <summary>
        /// Returns nullValue for null or DBNull and passes same-type values through. A bool goes
        /// through Convert.ChangeType only for int, short, double or decimal targets and is
        /// otherwise returned unchanged. Enums are parsed case-insensitively from the value's text,
        /// nullable targets recurse on their underlying type, and everything else goes through
        /// Convert.ChangeType.
        /// </summary>
        static object ToValue(Type destType, object sourceValue, object nullValue)
        {
            if (sourceValue == null || Convert.IsDBNull(sourceValue))
                return nullValue;

            if (destType.Equals(sourceValue.GetType()))
                return sourceValue;

            // Example: true becomes 1 for an int destination, but a bool headed for a string
            // destination skips every conversion and reaches the final return still a bool.
            if (sourceValue is bool)
            {
                if (destType.Equals(typeof(int)) ||
                    destType.Equals(typeof(short)) ||
                    destType.Equals(typeof(double)) ||
                    destType.Equals(typeof(decimal))
                )
                {
                    return Convert.ChangeType(sourceValue, destType);
                }
            }
            else if(destType.IsEnum)
            {
                // The source's type does not matter here; a name such as "active" or a numeric
                // text such as "1" both parse against the enum's members.
                return Enum.Parse(destType, sourceValue.ToString(), true);
            }
            else if (IsNullableType(destType))
            {
                // For an int? destination the value is converted to int, and the boxed int is
                // assignable to the nullable member.
                return ToValue(destType.GetGenericArguments()[0], sourceValue, nullValue);
            }
            else
            {
                return Convert.ChangeType(sourceValue, destType);         
            }
            return sourceValue;               
        }

        static bool IsNullableType(Type type)
        {
            return type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>);
        }

        /// <summary>
        /// Object-to-row direction: null becomes DBNull.Value.
        /// </summary>
        static object ToDatabaseValue(Type destType, object sourceValue)
        {
            return ToValue(destType, sourceValue, DBNull.Value);
        }

        static object ToObjectValue(Type destType, object sourceValue)
        {
            return ToValue(destType, sourceValue, null);
        }

        /// <summary>
        /// Row-to-object direction: null and DBNull become null, and for string destinations an
        /// empty string is swapped for attr.EmptyStringValue; a null result stays null because it
        /// does not equal string.Empty.
        /// </summary>
        static object ToObjectValue(Type destType, object sourceValue, DataColumnAttribute attr)
        {
            object val = ToValue(destType, sourceValue, null);
            if (destType.Equals(typeof(string)))
            {
                if ((string)val == string.Empty)
                    val = attr.EmptyStringValue;
            }
            return val;
        }

    }
}
