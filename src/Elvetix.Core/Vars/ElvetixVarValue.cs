/*
 * Pairs a variable id with its value. The setter turns DBNull into null, and the KnownType list
 * lets the object-typed value serialize as a string, int or DateTime.
 */
namespace Elvetix.Core.Vars
{
	using System.Runtime.Serialization;

	[System.Serializable]
	[DataContract]
	[KnownType( typeof(string))]
	[KnownType( typeof(int))]
	[KnownType( typeof(System.DateTime))]
    public class ElvetixVarValue
	{
		[DataMember(Name = "Value")]
		internal object _value;

		public ElvetixVarValue() : base()
		{
		}

		public ElvetixVarValue(int id, object value) : this()
		{
			ID = id;
			Value = value;
		}

		[DataMember]
		public int ID { get; set; }

		public object Value
		{
			get
			{
				return _value;
			}

			set
			{
				if (System.Convert.IsDBNull(value))
				{
					_value = null;
				}
				else
				{
                    _value = value;
				}
			}
		}

        /// <summary>
        /// True for null, an empty string or a zero-length array. Whitespace strings and all other
        /// values, including zero, count as non-empty.
        /// </summary>
        public bool IsValueNullOrEmpty
        {
            get
            {
                if (Value == null || System.Convert.IsDBNull(Value))
                    return true;

                if (Value is string)
                    return ((string)Value).Equals(string.Empty);
                
                if (Value.GetType().IsArray && ((System.Array)Value).Length <= 0)
                    return true;

                return false;
            }
        }
    }
}
