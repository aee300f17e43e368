/*
 * Carries security control settings as a data contract, pairing each property with a column name
 * given in its DataColumn attribute. The settings cover password expiry and warning periods, login
 * attempt and lockout limits, length and character requirements, reuse and content rules, and
 * hashing settings, along with a profile id. Most settings are integers, and the deny rules and
 * the special-character requirement are booleans.
 */
using System.Diagnostics.Contracts;
using System.Runtime.Serialization;
using System.Data;

namespace Elvetix.Contracts.Data.Security
{
    [DataContract]
    public class SecControlRecord
    {

        [DataColumn("PasswordExpDays")]
        [DataMember]
        public int PasswordExpirationDays { get; set; }

        [DataColumn("ExpWarningDays")]
        [DataMember]
        public int PasswordExpirationWarningDays { get; set; }

        /// <summary>
        /// Without a Name on DataMember, the property name is the serialized name, so renaming this
        /// or any other property changes the wire contract.
        /// </summary>
        [DataColumn("MaxLoginAttempts")]
        [DataMember]
        public int MaxLoginAttemps { get; set; }

        [DataColumn("MinPwLength")]
        [DataMember]
        public int MinPasswordLength { get; set; }

        [DataColumn("MaxPwLength")]
        [DataMember]
        public int MaxPasswordLength { get; set; }

        [DataColumn("PwReqNumbers")]
        [DataMember]
        public int PasswordRequiresNumbers { get; set; }

        [DataColumn("PwReqAlphaChars")]
        [DataMember]
        public int PasswordRequiresAlphaChars { get; set; }

        [DataColumn("PwReqUcaseChars")]
        [DataMember]
        public int PasswordRequiresUppercaseChars { get; set; }

        [DataColumn("PwReqLcaseChars")]
        [DataMember]
        public int PasswordRequiresLowercaseChars { get; set; }

        /// <summary>
        /// Unlike the other character requirements, which are integers, this setting is a boolean.
        /// </summary>
        [DataColumn("PwReqSpecialChars")]
        [DataMember]
        public bool PasswordRequireSpecialChars { get; set; }

        [DataColumn("ProfileId")]
        [DataMember]
        public int ProfileId { get; set; }

        [DataColumn("LockoutDuration")]
        [DataMember]
        public int LockoutDuration { get; set; }

        [DataColumn("PwDenyConsecutiveCharacters")]
        [DataMember]
        public bool PasswordDenyConsecutiveCharacters { get; set; }

        [DataColumn("PwDenyContainUserInfo")]
        [DataMember]
        public bool PasswordDenyContainUserInfo { get; set; }

        [DataColumn("DenyBadPasswords")]
        [DataMember]
        public bool DenyBadPasswords { get; set; }

        [DataColumn("DenyPasswordReuse")]
        [DataMember]
        public bool DenyPasswordReuse { get; set; }

        [DataColumn("PasswordCompatibilityVersion")]
        [DataMember]
        public int PasswordCompatibilityVersion { get; set; }

        [DataColumn("PasswordHashCost")]
        [DataMember]
        public int PasswordHashCost { get; set; }
    }
}
