/*
 * A key and value pair with an optional display name; the two-argument constructor leaves
 * FriendlyName null.
 */
namespace Elvetix.Core.ProcessAutomation.Actions
{
	public class AssetProperty
	{
		public AssetProperty()
		{
		}

		public AssetProperty( string key, string value )
		{
			Key = key;
			Value = value;
		}

		public string Key { get; set; }
		public string FriendlyName { get; set; }
		public string Value { get; set; }
	}
}
