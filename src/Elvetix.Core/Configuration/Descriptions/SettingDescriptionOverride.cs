/*
 * Marks a description that, when its key already exists, updates that setting instead.
 */
namespace Elvetix.Core.Configuration.Descriptions
{
	public class SettingDescriptionOverride : SettingDescription
	{
		public SettingDescriptionOverride()
			: base()
		{
		}

	}
}
