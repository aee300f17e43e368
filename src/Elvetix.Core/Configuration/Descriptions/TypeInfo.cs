/*
 * Wraps one type-info object and records which kind it is: a ListType, a NumericRangeType, a
 * StringType, or None for null. The constructor sets the kind once; any other object type throws
 * NotSupportedException.
 */
using System;

namespace Elvetix.Core.Configuration.Descriptions
{
	public class TypeInfo
	{
		public enum TypeInfoType
		{
			None,
			List,
			NumericRange,
			String
		}

		#region Private Members

		private TypeInfoType _type;
		private ListType _listType;
		private NumericRangeType _rangeType;
		private object _typeInfo;

		#endregion

		public TypeInfo(object typeInfo)
		{
			_type = TypeInfoType.None;

			if (typeInfo == null)
				return;

			if (typeInfo is ListType)
			{
				_listType = (ListType)typeInfo;
				_type = TypeInfoType.List;
			}
			else if (typeInfo is NumericRangeType)
			{
				_rangeType = (NumericRangeType)typeInfo;
				_type = TypeInfoType.NumericRange;
			}
			else if (typeInfo is StringType)
			{
				// A StringType gets no typed field and is reachable only through Info.
				_type = TypeInfoType.String;
			}
			else
				throw new NotSupportedException("This typeinfo is not supported: " + typeInfo.ToString());

			_typeInfo = typeInfo;
		}

		public bool HasTypeInfo
		{
			get
			{
				return _type != TypeInfoType.None;
			}
		}

		public TypeInfoType Type
		{
			get
			{
				return _type;
			}
		}

		public object Info
		{
			get
			{
				return _typeInfo;
			}
		}

		public ListType ListType
		{
			get
			{
				return _listType;
			}
		}

		public NumericRangeType NumericRangeType
		{
			get
			{
				return _rangeType;
			}
			// Replaces the stored range only; Type and Info keep what the constructor set.
			internal set
			{
				_rangeType = value;
			}
		}
	}
}
