namespace Elvetix.Core.Vars
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using System.Runtime.Serialization;
	using System.Text.RegularExpressions;
	using Elvetix.Core.Utilities;
    using Elvetix.Core.ObjectSerializer;


    [DataContract]
    public class ElvetixField<T> : IComparable, System.Collections.Generic.IComparer<ElvetixField<T>>, ICloneable, ICustomSerializer
        where T : struct, IComparable, IFormattable, IConvertible
    {
        public ElvetixField()
        {
            VarId = null;
        }

        /// <summary>
        /// Constructs a new field
        /// </summary>
        /// <param name="field">Field identifier</param>
        public ElvetixField(T field) : this()
        {
            Field = field;
        }

        /// <summary>
        /// Constructs a new field
        /// </summary>
        /// <param name="field">Field identifier</param>
        /// <param name="varId">Var</param>
        public ElvetixField(T field, int varId)
            : this(field, (int?)varId)
        {
        }

        /// <summary>
        /// Constructs a new field
        /// </summary>
        /// <param name="field">Field identifier</param>
        /// <param name="varId">Var</param>
        public ElvetixField(T field, int? varId)
            : this(field)
        {
            VarId = varId;
        }

        /// <summary>
        /// Constructs a field identifier from another field identifier.
        /// </summary>
        /// <param name="field">The field identifier to copy.</param>
        public ElvetixField(ElvetixField<T> field)
        {
            if (field == null)
                throw new ArgumentNullException("field");

            Field = field.Field;
            VarId = field.VarId;
            FriendlyName = field.FriendlyName;
        }

        /// <summary>
        /// Constructs a field identifier from a key string.
        /// </summary>
        public ElvetixField(string keyString)
        {
            Parse(keyString);
        }

        void Parse(string keyString)
        {
            if (string.IsNullOrEmpty(keyString))
                throw new ArgumentNullException("keyString");

            Regex rxFieldIdVarId = new Regex(string.Format(@"^(?<fieldId>\d+)({0}(?<varId>\d+))?$", SeparatorChar));

            keyString = keyString.Trim();

            Match mFieldIdVarId = rxFieldIdVarId.Match(keyString);
            if (mFieldIdVarId.Success)
            {
                Field = (T)(object)(Convert.ToInt32(mFieldIdVarId.Groups["fieldId"].Value));
                if (mFieldIdVarId.Groups["varId"].Success)
                {
                    VarId = Convert.ToInt32(mFieldIdVarId.Groups["varId"].Value);
                }
            }
            else
            {
                T t;
                if (!EnumEx.TryParse<T>(keyString, true, out t))
                {
                    Regex rxFieldNameVarId = new Regex(@"^(?<fieldName>.+?)((?<varId>\d+))?$");
                    mFieldIdVarId = rxFieldNameVarId.Match(keyString);
                    if (mFieldIdVarId.Success)
                    {
                        if (EnumEx.TryParse<T>(mFieldIdVarId.Groups["fieldName"].Value, true, out t))
                        {
                            Field = t;
                            VarId = Convert.ToInt32(mFieldIdVarId.Groups["varId"].Value);
                        }
                        else
                            throw new FormatException("Invalid format exception: '" + keyString + "'");
                    }
                    else
                        throw new FormatException("Invalid format exception: '" + keyString + "'");
                }
                else
                    Field = t;
            }
        }

        public static ElvetixField<T> FromStringKey(string key)
        {
            if (string.IsNullOrEmpty(key))
                return null;

            return new ElvetixField<T>(key);
        }

        [DataMember]
        public virtual T Field { get; set; }

        [DataMember]
        public int? VarId { get; set; }

        /// <summary>
        /// Friendly name of this field.
        /// </summary>
        [DataMember]
        public string FriendlyName { get; set; }

        protected virtual string SeparatorChar
        {
            get { return "_"; }
        }

        /// <summary>
        /// Gets a string representing a unique key for this field
        /// </summary>
        public virtual string ToStringKey()
        {
            string c = Convert.ToInt32(Field).ToString();
            if (VarId != null)
            {
                if ((int)VarId > 0)
                {
                    c += SeparatorChar + VarId.Value.ToString();
                }
            }
            return c;
        }

        /// <summary>
        /// Returns a hash code based on the key string of this field.
        /// </summary>
        /// <returns>A 32-bit signed integer hash code.</returns>
        public override int GetHashCode()
        {
            return ToStringKey().GetHashCode();
        }

        /// <summary>
        /// Converts this ElvetixField to a string
        /// </summary>
        public override string ToString()
        {
            string c = EnumEx.GetDeclaredName(Field);
            if (VarId != null)
            {
                c += VarId.Value.ToString();
            }
            return c;
        }

        public int CompareTo(object obj)
        {
            if (obj == null)
                return 1;
            if (obj is ElvetixField<T>)
            {
                return Compare(this, (ElvetixField<T>)obj);
            }
            else if (obj is T)
            {
                int fieldValue = Convert.ToInt32(Field);
                int objValue = Convert.ToInt32(obj);
                if (fieldValue == objValue)
                {
                    if (!VarId.HasValue)
                        return 0;
                    return 1;
                }
                return fieldValue.CompareTo(objValue);
            }
            return -1;
        }

        public override bool Equals(object obj)
        {
            return CompareTo(obj) == 0;
        }

        public static implicit operator ElvetixField<T>(T v)
        {
            return new ElvetixField<T> { Field = v };
        }

        public static bool operator ==(ElvetixField<T> x, ElvetixField<T> y)
        {
            return object.Equals(x, y);
        }

        public static bool operator !=(ElvetixField<T> x, ElvetixField<T> y)
        {
            return !(x == y);
        }

        public int Compare(ElvetixField<T> x, ElvetixField<T> y)
        {
            return x.ToStringKey().CompareTo(y.ToStringKey());
        }

        public object Clone()
        {
            return new ElvetixField<T>(this);
        }

        /// <summary>Serializes an object into some other type of object that can be stored in a database.</summary>
        /// <returns>Returns an object that can be stored in the database.</returns>
        public object Serialize()
        {
            string c = Field.ToString();
            if (VarId != null)
            {
                // A name or number ending in a digit would run into the var id, so the numeric
                // key with its separator is written instead, which Parse reads back.
                if (char.IsDigit(c[c.Length - 1]))
                    c = Convert.ToInt32(Field).ToString() + SeparatorChar;
                c += VarId.Value.ToString();
            }
            return c;
        }

        /// <summary>
        /// Deserializes an object from a database value.
        /// </summary>
        public void Deserialize(int version, object data)
        {
            Parse(Convert.ToString(data));
        }
    }
}
