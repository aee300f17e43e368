/*
 * A value list item whose value stays as text and which also carries a
 * ValueListItemEnumerationType.
 */
using Elvetix.Core.Utilities;

namespace Elvetix.Core.Configuration.Descriptions
{
	public class ValueListItemEnumeration : ValueListItem
	{
		private ValueListItemEnumerationType _enumerationType;

		public ValueListItemEnumeration(string displayText, string value) : base(displayText, value) { }

		public ValueListItemEnumerationType EnumerationType
		{
			get
			{
				return _enumerationType;
			}
			set
			{
				_enumerationType = value;
			}
		}

		/// <summary>
		/// Parses the name ignoring case; on failure it returns false and leaves EnumerationType
		/// unchanged.
		/// </summary>
		public bool SetEnumerationType(string enumerationType)
		{
			ValueListItemEnumerationType enumValue;
			if (EnumEx.TryParse<ValueListItemEnumerationType>(enumerationType, true, out enumValue))
			{
				EnumerationType = enumValue;
				return true;
			}
			return false;
		}
	}
}
