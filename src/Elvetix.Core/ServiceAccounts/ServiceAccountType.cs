/*
 * Declares the kinds of service accounts and the services they provide, along with small enums for
 * federation, SAML attribute mapping and SMTP authentication, spread over four namespaces.
 */
using System;

namespace Elvetix.Core.ServiceAccounts
{
    /// <summary>
    /// Account kinds; stored by name in the "$type" key of an account's JSON.
    /// </summary>
    public enum ServiceAccountType
    {
        /// <summary>
        /// Unknown is 0, the value of a field never set; the later members take 1, 2, 3 and so on
        /// in order, so inserting a member in the middle shifts the number of every member after
        /// it.
        /// </summary>
        Unknown = 0,
        Anonymous,
        Ntlm,
        Google,
        Cas,
        Saml,
        Saml2Alt,
        GlobalSaml2,
        Email,
        TwilioSms,
        BingMapsApi,
        TwoShipApi,
        CoupaPoApi,
        BlackboardTransactApi,
        BablicApi,
        LivePersonMonitor,
        ElvetixRecipSearchApi,
        TzLocker,
        PbLockerApi,
        NeopostLockerApi,
        ParcelPendingLockerApi,
        ParcelPendingCarrierRetailLockerApi,
        PackageConciergeLockerApi,
        MyPupLockerApi,
        SmiotaLockerApi,
        VarioCubeLockerApi,
        ExelaLockerApi,
        QuadientLockerApi,
        ValriNexLockerApi,
        ValriNexApi
    }

    /// <summary>What an account is used for; one account may serve several.</summary>
    [Flags]
    public enum ServiceType
    {
        None = 0,
        /// <summary>
        /// Each member is a single bit, so one account can combine services; for example, Email |
        /// Sms is 2 + 4 = 6, and the highest, ElvetixRecipSearchApi, is 1 &lt;&lt; 10 = 1024.
        /// </summary>
        Authentication = 1 << 0,
        Email = 1 << 1,
        Sms = 1 << 2,
        LockerApi = 1 << 3,
        MapsApi = 1 << 4,
        PoSystem = 1 << 5,
        ShippingApi = 1 << 6,
        IdService = 1 << 7,
        BablicApi = 1 << 8,
        LivePersonMonitor = 1 << 9,
        ElvetixRecipSearchApi = 1 << 10
    }
}

namespace Elvetix.Core.ServiceAccounts.Accounts
{
    public enum FederationType
    {
        None = 0
    }
}

namespace Elvetix.Core.ServiceAccounts.Accounts.SAML
{
    /// <summary>The user field a requested SAML attribute fills.</summary>
    public enum AttributeFieldMapping
    {
        None = 0,
        UserName,
        EmpId,
        FirstName,
        LastName,
        Email,
        PhoneNumber,
        Department,
        Note
    }
}

namespace Elvetix.Core.Email
{
    public enum SmtpAuthMode
    {
        None = 0,
        Basic,
        Ntlm
    }
}
