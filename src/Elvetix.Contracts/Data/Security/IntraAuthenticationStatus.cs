/*
 * Defines the coded outcomes of sign-in, authorization and license checks, all in one
 * data-contract namespace. The failure-reason and status enums share many names but not numbers:
 * InvalidPassword is 2 as a reason and 23 as a status, and AccountDisabled is 4 against 3, so
 * converting between them by cast changes the meaning.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Security
{
    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public enum IntraAuthenticationFailureReason
    {
        [EnumMember]
        None = 0,

        [EnumMember]
        InvalidUserName = 1,

        [EnumMember]
        InvalidPassword = 2,

        [EnumMember]
        PasswordExpired = 3,

        [EnumMember]
        AccountDisabled = 4,

        [EnumMember]
        PasswordRequiresChange = 5,

        [EnumMember]
        NoSecControlRecord = 6,

        [EnumMember]
        NoRoles = 7,

        /// <summary>
        /// Unspecified is int.MaxValue, far above the reason codes 0 to 7, so new reasons can be
        /// numbered from 8 without meeting it.
        /// </summary>
        [EnumMember]
        Unspecified = int.MaxValue,

    } //enum IntraAuthenticationFailureReason

    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public enum IntraAuthenticationStatus
    {
        [EnumMember]
        Unspecified = 0,

        [EnumMember]
        Success,
        
        [EnumMember]
        InvalidUserName,

        /// <summary>
        /// InvalidPassword is pinned at 23, and AccountDisabled at 3 restarts the count, so the
        /// members after it run from 4 to 12. UserExpired is set to 24, the value after
        /// InvalidPassword.
        /// </summary>
        [EnumMember]
        InvalidPassword = 23,

        [EnumMember]
        AccountDisabled = 3,

        [EnumMember]
        PasswordRequiresChange,

        [EnumMember]
        NotAuthorizedForClientType,

        [EnumMember]
        PasswordExpired,

        [EnumMember]
        NoSecControlRecord,
        
        [EnumMember]
        NoRoles,

        [EnumMember]
        AccountTemporarilyLockedOut,

        [EnumMember]
        InvalidSession,

        [EnumMember]
        PasswordRequiresChangeButUserCannotChangeIt,

        [EnumMember]
        ClientNotAuthenticated,
        /// <summary>
        /// Each alias shares its target's value; for example, InvalidCredentials is 23 and
        /// MustChangePassword is 4.
        /// </summary>
        UserDisabled = AccountDisabled,
        InvalidCredentials = InvalidPassword,
        MustChangePassword = PasswordRequiresChange,
        AccountTemporarilyLocked = AccountTemporarilyLockedOut,
        ChangePasswordNotAllowed = PasswordRequiresChangeButUserCannotChangeIt,
        [EnumMember]
        UserExpired = 24,
    } //enum IntraAuthenticationStatus

    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public enum IntraAuthorizationFailureReason
    {
        [EnumMember]
        None = 0,

        [EnumMember]
        OperationAccessDenied = 1,

        [EnumMember]
        ClientWorkstationUnauthorized = 2,

        [EnumMember]
        ServiceUnlicensed = 3,

        [EnumMember]
        Unspecified = int.MaxValue,
        ClientIpNotAllowed = ClientWorkstationUnauthorized,
    } //enum IntraAuthorizationFailureReason

    [DataContract(Namespace = "urn:brivobex:intra:faults")]
    public enum IntraLicenseFaultReason
    {
        [EnumMember]
        None = 0,

        [EnumMember]
        NoLicenseFound = 1,

        [EnumMember]
        Expired = 2,

        [EnumMember]
        Invalid = 3,

        [EnumMember]
        NumberOfWorkstationsExceeded = 4,

        [EnumMember]
        NumberOfHandheldsExceeded = 5,

        [EnumMember]
        NumberOfProfilesExceeded = 6,

        [EnumMember]
        NumberOfClientsExceeded = 7,
        LicenseExpired = Expired,
        InvalidLicense = Invalid,
        /// <summary>
        /// LicenseInfoInvalid aliases NoLicenseFound, 1, not Invalid, which is 3.
        /// </summary>
        LicenseInfoInvalid = NoLicenseFound,
    } //enum IntraLicenseFaultReason
}
