/*
 * SAML 2 sign-in settings for the GLOBALSAML2 Authentication account. It holds the
 * service-provider entity, return and ACS URLs, and the identity-provider entity, binding, SSO and
 * logout URLs. It also holds signing certificate text, name and attribute choices, the federation
 * type, requested attributes, callback options and a custom single-logout redirect.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

using Elvetix.Core.ServiceAccounts.Accounts.SAML;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
	[DataContract]
	[ServiceAccount(ServiceAccountType.GlobalSaml2, ServiceType.Authentication, "GLOBALSAML2")]
	public class GlobalSaml2Account : ServiceAccountBase
	{
		[DataMember]
		[ServiceAccountProperty]
		public bool Enabled { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string ButtonCaption { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string SpEntityId { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string SpReturnUrl { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string SpAcsUrl { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string SpDefaultNameClaimType { get; set; }

		/// <summary>
		/// Nothing here fills this list, so it stays null until set. The SamlRequestedAttributes
		/// constructor substitutes its default list only when it is handed null.
		/// </summary>
		[DataMember]
		[ServiceAccountProperty]
		public IEnumerable<SamlRequestedAttribute> SpRequestedAttributes { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public FederationType FederationType { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string IdentityProviderEntityId { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string IdentityProviderBindingType { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string IdentityProviderSingleSignOnServiceUrl { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string IdentityProviderLogoutUrl { get; set; }

		/// <summary>
		/// Serialized under this exact member name, so renaming it changes the data contract member
		/// name.
		/// </summary>
		[DataMember]
		[ServiceAccountProperty]
		public string IdentityProvderX509CertificateSignature { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string UserNameAttribute { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public ExternalCallbackOptions CallbackOptions { get; set; }

		[DataMember]
		[ServiceAccountProperty]
		public string CustomSingleLogoutRedirectUrl { get; set; }
	}
}
