/*
 * A display text paired with a value of any type, as offered in a setting's list of choices, plus
 * an optional group name and description; every member can be read and written.
 */
namespace Elvetix.Core.Configuration.Descriptions
{
	public class ValueListItem
	{
		private string _displayText;
		private object _value;
		private string _description;

		public ValueListItem(string displayText, object value)
		{
			_displayText = displayText;
			_value = value;
		}

		public string DisplayText
		{
			get
			{
				return _displayText;
			}
			set
			{
				_displayText = value;
			}
		}

		public object Value
		{
			get
			{
				return _value;
			}
			set
			{
				_value = value;
			}
		}

		public string Group { get; set; }

		public string Description
		{
			get
			{
				return _description;
			}
			set
			{
				_description = value;
			}
		}
	}
}
