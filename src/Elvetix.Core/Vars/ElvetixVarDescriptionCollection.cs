namespace Elvetix.Core.Vars
{
	using System;
	using System.Collections.Generic;
	using System.Xml.XPath;
	using System.Runtime.Serialization;

	/// <summary>
	/// This class contains collection of intravar descriptions.
	/// </summary>
	[DataContract]
	public class ElvetixVarDescriptionCollection : IList<ElvetixVarDescription>
	{
		[DataMember]
		internal SortedDictionary<int, ElvetixVarDescription> _hshVars;
		[DataMember]
		internal ElvetixVarType _varType;

		/// <summary>
		/// Constructor 
		/// </summary>
		public ElvetixVarDescriptionCollection(ElvetixVarType varType)
		{
			_hshVars = new SortedDictionary<int, ElvetixVarDescription>();
			_varType = varType;
		}

		/// <summary>
		/// Checks if the variable with the supplied id exists and is enabled.  If the variable with the supplied id exists and is enabled it returns true.  If it does not exist or is not enabled it returns false.
		/// </summary>
		/// <param name="varId">The id of the variable.</param>
		/// <returns>True if varaible exists and is enabled.</returns>
		public bool IsEnabled(int varId)
		{
			if (_hshVars.ContainsKey(varId) && _hshVars[varId].Enabled)
			{
				return true;
			}

			return false;
		}

		/// <summary>
		/// Variable type for this description.
		/// </summary>
		public ElvetixVarType VarType
		{
			get { return _varType; }
		}


		//
		// IList<ElvetixVarDescription> Members
		//

		public int IndexOf(ElvetixVarDescription item)
		{
			return item.Id;
		}

		public void Insert(int index, ElvetixVarDescription item)
		{
			Add(item);
		}

		public void RemoveAt(int index)
		{
			if (_hshVars.ContainsKey(index))
				_hshVars.Remove(index);
		}

		public ElvetixVarDescription this[int index]
		{
			get
			{
				if (_hshVars.ContainsKey(index))
					return _hshVars[index];

				ElvetixVarDescription desc = new ElvetixVarDescription(VarType, index, VarType.ToString() + index.ToString());
				desc.Enabled = false;
				desc.Required = false;
				Add(desc);
				return desc;
			}
			set
			{
				if (_hshVars.ContainsKey(index))
					_hshVars[index] = value;
				else
					_hshVars.Add(index, value);
			}
		}

		//
		// ICollection<ElvetixVarDescription> members
		//

		public void Add(ElvetixVarDescription item)
		{
			if (_hshVars.ContainsKey(item.Id))
				throw new ArgumentException("The specified object already exists");

			item.VarType = VarType;
			_hshVars.Add(item.Id, item);
		}

		public void Clear()
		{
			_hshVars.Clear();
		}

		public bool Contains(ElvetixVarDescription item)
		{
			return _hshVars.ContainsValue(item);
		}

		public bool Contains(int id)
		{
			return _hshVars.ContainsKey(id);
		}

		public void CopyTo(ElvetixVarDescription[] array, int arrayIndex)
		{
			_hshVars.Values.CopyTo(array, arrayIndex);
		}

		public int Count
		{
			get { return _hshVars.Count; }
		}

		public int EnabledCount
		{
			get
			{
				int cnt = 0;
				foreach (ElvetixVarDescription desc in this)
				{
					if (desc.Enabled)
						cnt++;
				}
				return cnt;
			}
		}

		public bool IsReadOnly
		{
			get { return false; }
		}

		public bool Remove(ElvetixVarDescription item)
		{
			if (!Contains(item))
				return false;

			return _hshVars.Remove(item.Id);
		}

		public IEnumerator<ElvetixVarDescription> GetEnumerator()
		{
			List<ElvetixVarDescription> vars = new List<ElvetixVarDescription>(_hshVars.Values);
			return vars.GetEnumerator();
		}

		#region IEnumerable Members

		System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
		{
			return GetEnumerator();
		}

		#endregion
	}
}
