/*
 * A list of ValueListItem entries, together with attributes that describe the list as a whole,
 * such as whether user-defined values are allowed and a special list type with up to two
 * arguments. Only this assembly can create one or set those attributes, apart from
 * NullValueDisplay, and every list operation passes straight to an inner List.
 */
using System.Collections.Generic;
using System.Collections;

namespace Elvetix.Core.Configuration.Descriptions
{
	public class ValueList : IList<ValueListItem>
	{
		private List<ValueListItem> _lsItems;
		private bool _bAllowUserDefinedValues;
		private SpecialValueListType _specialValueListType;
		private string _specialValueListArg;
		private string _specialValueListArg2;

		/// <summary>
		/// Starts empty; items are added afterwards, for example by the XML reader through Add.
		/// </summary>
		internal ValueList()
		{
			_lsItems = new List<ValueListItem>();
		}

		public bool AllowUserDefinedValues
		{
			get
			{
				return _bAllowUserDefinedValues;
			}
			internal set
			{
				_bAllowUserDefinedValues = value;
			}
		}

		public SpecialValueListType SpecialValueListType
		{
			get
			{
				return _specialValueListType;
			}
			internal set
			{
				_specialValueListType = value;
			}
		}

		public string SpecialValueListArg
		{
			get
			{
				return _specialValueListArg;
			}
			internal set
			{
				_specialValueListArg = value;
			}
		}

		public string SpecialValueListArg2
		{
			get
			{
				return _specialValueListArg2;
			}
			internal set
			{
				_specialValueListArg2 = value;
			}
		}

		public string NullValueDisplay { get; set; }

		/// <summary>
		/// Shorthand that wraps the text and value in a new ValueListItem and appends it.
		/// </summary>
		public void Add(string displayText, object value)
		{
			_lsItems.Add(new ValueListItem(displayText, value));
		}

		#region IList<ValueListItem> Members

		/// <summary>
		/// Matching here and in Contains and Remove is by reference, as ValueListItem does not
		/// override Equals.
		/// </summary>
		public int IndexOf(ValueListItem item)
		{
			return _lsItems.IndexOf(item);
		}

		public void Insert(int index, ValueListItem item)
		{
			_lsItems.Insert(index, item);
		}

		public void RemoveAt(int index)
		{
			_lsItems.RemoveAt(index);
		}

		public ValueListItem this[int index]
		{
			get
			{
				return _lsItems[index];
			}
			set
			{
				_lsItems[index] = value;
			}
		}

		#endregion

		#region ICollection<ValueListItem> Members

		public void Add(ValueListItem item)
		{
			_lsItems.Add(item);
		}

		public void Clear()
		{
			_lsItems.Clear();
		}

		public bool Contains(ValueListItem item)
		{
			return _lsItems.Contains(item);
		}

		public void CopyTo(ValueListItem[] array, int arrayIndex)
		{
			_lsItems.CopyTo(array, arrayIndex);
		}

		public int Count
		{
			get
			{
				return _lsItems.Count;
			}
		}

		public bool IsReadOnly
		{
			get
			{
				return true;
			}
		}

		public bool Remove(ValueListItem item)
		{
			return _lsItems.Remove(item);
		}

		#endregion

		#region IEnumerable<ValueListItem> Members

		/// <summary>
		/// Returns the inner list's enumerator, so changing the list while enumerating it throws
		/// InvalidOperationException.
		/// </summary>
		public IEnumerator<ValueListItem> GetEnumerator()
		{
			return _lsItems.GetEnumerator();
		}

		#endregion

		#region IEnumerable Members

		IEnumerator IEnumerable.GetEnumerator()
		{
			return this.GetEnumerator();
		}

		#endregion
	}
}
