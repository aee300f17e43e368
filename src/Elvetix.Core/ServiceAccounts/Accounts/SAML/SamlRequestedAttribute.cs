/*
 * Describes one attribute requested from a SAML identity provider: its OID name, friendly name,
 * optional transform regex, target field and required flag.
 */
using System.Text.RegularExpressions;

using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace Elvetix.Core.ServiceAccounts.Accounts.SAML
{
	public class SamlRequestedAttribute
	{
		public string OidName { get; set; }

		public string FriendlyName { get; set; }

		public Regex TransformationRegex { get; set; }

		/// <summary>
		/// Json.NET writes this as the enum name rather than its number.
		/// </summary>
		[JsonConverter(typeof(StringEnumConverter))]
		public AttributeFieldMapping FieldMapping { get; set; }

		public bool IsRequired { get; set; }
	}
}
