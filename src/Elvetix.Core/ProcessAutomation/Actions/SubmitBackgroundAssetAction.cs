/*
 * Submits a set of asset properties in the background on Android; each property's Value is a
 * referenced field.
 */
using System.Collections.Generic;
using System.Text;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	public class SubmitBackgroundAssetAction : Action
	{
		public SubmitBackgroundAssetAction()
		{
			AssetProperties = new List<AssetProperty>();
		}

		public List<AssetProperty> AssetProperties { get; set; }

		/// <summary>
		/// One bold-labelled HTML line per property, in list order; a null list gives an empty
		/// string.
		/// </summary>
		public override string ToString()
		{
			StringBuilder sb = new StringBuilder();
			if ( AssetProperties != null )
			{
				foreach ( AssetProperty property in AssetProperties )
				{
					sb.Append( "<b>" + property.FriendlyName + "</b>: " + property.Value );
					sb.Append( "<br/>" );
				}
			}
			return sb.ToString();
		}

		/// <summary>
		/// Returns null for a null list, otherwise one entry per property in order, including null
		/// values.
		/// </summary>
		public override string[] ReferenceFields
		{
			get
			{
				if ( AssetProperties == null )
					return null;

				List<string> ret = new List<string>();
				foreach ( AssetProperty property in AssetProperties )
				{
					ret.Add( property.Value );
				}
				return ret.ToArray();
			}
		}

	}
}
