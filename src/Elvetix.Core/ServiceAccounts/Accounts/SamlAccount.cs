using System.Collections.Generic;
using System.Runtime.Serialization;

using Elvetix.Core.ServiceAccounts.Accounts.SAML;

namespace Elvetix.Core.ServiceAccounts.Accounts
{
	/// <summary>
	/// SAML sign-in settings; the Sp fields describe this application as service provider, and the
	/// IdentityProvider fields describe the remote identity provider.
	/// </summary>
	[DataContract]
	[ServiceAccount(ServiceAccountType.Saml, ServiceType.Authentication, "SAML")]
	public class SamlAccount : ServiceAccountBase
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

        /// <summary>
        /// Logged in user name may come in a different field other than the default Name.
        /// One example is when using ADFS STS, the user name may come in the upn attribute.
        /// Identity service can ignore this and use any of the other attributes, email for example.
        /// But this setting will increase the throughput when configured properly because
        /// there is no need to search the attributes for the user name in a certain order.
        /// </summary>
        /// <example>http://schemas.xmlsoap.org/claims/UPN</example>
        [DataMember]
        [ServiceAccountProperty]
        public string SpDefaultNameClaimType { get; set; }

		/// <summary>
		/// Null here lets a SamlRequestedAttributes built from it use BuildDefaultAttributeList.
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
		/// The misspelt name is the serialised member name, so renaming it drops stored values.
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
