/*
 * Wraps a list of requested SAML attributes and builds the built-in default list. The
 * parameterless constructor leaves RequestedAttributes null. The list-taking constructor stores
 * the given list, or the defaults when given null.
 */
using System.Collections.Generic;

namespace Elvetix.Core.ServiceAccounts.Accounts.SAML
{
    public class SamlRequestedAttributes
    {
        /// <summary>
        /// This is a public field, not a property. An empty list passed in is kept as empty rather
        /// than replaced by the defaults.
        /// </summary>
        public IEnumerable<SamlRequestedAttribute> RequestedAttributes;

        public SamlRequestedAttributes()
        {
        }

        public SamlRequestedAttributes(IEnumerable<SamlRequestedAttribute> requestedAttributes)
        {
            // Only null triggers the fallback. The default list is rebuilt on each such call, so
            // instances never share entries.
            RequestedAttributes = requestedAttributes ?? BuildDefaultAttributeList();
        }

        /// <summary>
        /// Returns a new list of eight entries that map claim or OID names to user fields: name to
        /// UserName, uid to EmpId, givenName and surName to first and last name, then email, phone,
        /// department and note. Every entry has IsRequired false and no TransformationRegex.
        /// </summary>
        public static IEnumerable<SamlRequestedAttribute> BuildDefaultAttributeList()
        {
            return new List<SamlRequestedAttribute>
            {
                new SamlRequestedAttribute
                {
                    // The name, email, phone, department and note entries use xmlsoap claim URIs,
                    // while uid, givenName and surName use urn:oid names.
                    OidName = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/name",
                    FriendlyName = "Name",
                    FieldMapping = AttributeFieldMapping.UserName,
                    IsRequired = false
                },
                new SamlRequestedAttribute
                {
                    OidName = "urn:oid:0.9.2342.19200300.100.1.1",
                    FriendlyName = "uid",
                    FieldMapping = AttributeFieldMapping.EmpId,
                    IsRequired = false
                },
                new SamlRequestedAttribute
                {
                    OidName = "urn:oid:2.5.4.42",
                    FriendlyName = "givenName",
                    FieldMapping = AttributeFieldMapping.FirstName,
                    IsRequired = false
                },
                new SamlRequestedAttribute
                {
                    OidName = "urn:oid:2.5.4.4",
                    FriendlyName = "surName",
                    FieldMapping = AttributeFieldMapping.LastName,
                    IsRequired = false
                },
                new SamlRequestedAttribute
                {
                    OidName = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/emailaddress",
                    FriendlyName = "Email",
                    FieldMapping = AttributeFieldMapping.Email,
                    IsRequired = false
                },
                new SamlRequestedAttribute
                {
                    OidName = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/phonenumber",
                    FriendlyName = "PhoneNumber",
                    FieldMapping = AttributeFieldMapping.PhoneNumber,
                    IsRequired = false
                },
                new SamlRequestedAttribute
                {
                    OidName = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/department",
                    FriendlyName = "Department",
                    FieldMapping = AttributeFieldMapping.Department,
                    IsRequired = false
                },
                new SamlRequestedAttribute
                {
                    OidName = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/note",
                    FriendlyName = "Note",
                    FieldMapping = AttributeFieldMapping.Note,
                    IsRequired = false
                }
            };
        }
    }
}
