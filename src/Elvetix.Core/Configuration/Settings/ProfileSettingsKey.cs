using System;
using Elvetix.Core.Configuration.Descriptions;

namespace Elvetix.Core.Configuration.Settings
{
    public enum ProfileSettingsKey
    {
        [ZenneRixSettingsKey( "Console.Asset.Name")]
        ConsoleAssetName = 1,

        [ZenneRixSettingsKey( "Console.Recipient.Prefix")]
        ConsoleRecipientPrefix = 2,

        [ZenneRixSettingsKey( "Console.Layout.Enabled")]
        ConsoleLayoutEnabled = 3,

        [ZenneRixSettingsKey( "Console.Layout.List")]
        ConsoleLayoutList = 4,

        [ZenneRixSettingsKey( "Console.Attachment.MaxSize")]
        ConsoleMaxAttachmentSize = 5,

        [ZenneRixSettingsKey("Console.Enterprise.Enabled")]
        ConsoleEnterpriseEnabled = 6,

        /// <summary>
        /// Numbers jump from 6 to 12, so no member uses 7 to 11, and further down 13, 16, 23, 25 to
        /// 28 and 60 are also unused.
        /// </summary>
        [ZenneRixSettingsKey("Email.Enabled")]
        EmailEnabled = 12,

        [ZenneRixSettingsKey("Mailbox.Email.Enabled")]
        MailboxEmailEnabled = 14,

        [ZenneRixSettingsKey( "Email.Send.Interval")]
        EmailSendInterval = 15,

        [ZenneRixSettingsKey( "Email.CC")]
        EmailCc = 17,

        [ZenneRixSettingsKey( "Email.To.Suffix")]
        EmailToSuffix = 18,

        [ZenneRixSettingsKey( "Email.Logs.Keep")]
        EmailLogsKeep = 19,

        [ZenneRixSettingsKey( "Email.Send.Type")]
        EmailSendType = 20,

        [ZenneRixSettingsKey( "Email.Log.Verbose")]
        EmailLogVerbose = 21,

        [ZenneRixSettingsKey( "Email.Queue.Amount")]
        EmailQueueAmount = 22,

        [ZenneRixSettingsKey( "Email.BCC")]
        EmailBcc = 24,

        [ZenneRixSettingsKey( "Email.Max.Retry")]
        EmailMaxRetry = 29,

        [ZenneRixSettingsKey("Email.EmailLogsOnError.Enabled")]
        EmailLogsOnErrorEnabled = 30,

        [ZenneRixSettingsKey("Email.AdministratorEmailAddress")]
        EmailAdministratorAddress = 31,

        [ZenneRixSettingsKey("Email.RetainEmailsInOutboxFor.Days")]
        EmailRetainEmailsInOutboxForDays = 32,

        [ZenneRixSettingsKey("Email.SuppressConsecutiveStatusSend.Enabled")]
        EmailSuppressConsecutiveStatusSend = 33,

        [ZenneRixSettingsKey("Web.Version")]
        WebVersion = 34,

        [ZenneRixSettingsKey("Web.Website.Address")]
        WebsiteAddress = 35,

        [ZenneRixSettingsKey("Web.CrossProfileSearch.Anonymous.Enabled")]
        WebCrossProfileSearchAnonymousEnabled = 36,

        /// <summary>
        /// This key string starts with Web.Setting, while the member above uses
        /// Web.CrossProfileSearch, so the two cross-profile keys do not share a common prefix.
        /// </summary>
        [ZenneRixSettingsKey( "Web.Setting.Search.CrossProfile.Profiles")]
        WebCrossProfileSearchProfiles = 37,

        [ZenneRixSettingsKey("TODOTYPE.COLUMN")]
        MobileTodoTypeColumn = 38,

        [ZenneRixSettingsKey( "TODOTYPE.QUERY.RECIPIENTSELECTION")]
        MobileTodoTypeRecipientSelection = 39,

        [ZenneRixSettingsKey("TODOTYPE.QUERY.ROUTESELECTION")]
        MobileTodoTypeRouteSelectionQuery = 40,

        [ZenneRixSettingsKey( "TODOTYPE.QUERY.TODOSELECTION")]
        MobileTodoTypeTodoSelectionQuery = 41,

        [ZenneRixSettingsKey("MANAGEMENT.RECIPIENT.LAZYLOAD.ENABLED")]
        ManagementRecipientLazyLoadEnabled = 42,

        [ZenneRixSettingsKey("Recipient.History.Enabled")]
        RecipientHistoryEnabled = 43,

        [ZenneRixSettingsKey( "Recipient.AutoUpdateImportField.Enabled")]
        RecipientAutoUpdateImportField = 44,

        [ZenneRixSettingsKey("ItemVar.History.Enabled")]
        ItemVarHistoryEnabled = 45,

        [ZenneRixSettingsKey( "Purolotor.Decode.Enabled")]
        DecodePurolatoreEnabled = 46,

        [ZenneRixSettingsKey("Web.Setting.AnonymousAdvancedSearch.Enabled")]
        WebAnonymousAdvSearchEnabled = 47,

        [ZenneRixSettingsKey( "Web.Setting.TermsAndConditions.Enabled")]
        WebTermsAndConditionsEnabled = 48,

        [ZenneRixSettingsKey( "Web.Setting.TermsAndConditions.Message")]
        WebTermsAndConditionsMessage = 49,

        [ZenneRixSettingsKey( "Default.TimeZone")] DefaultTimeZone = 50,

        [ZenneRixSettingsKey( "Console.WebReports.Enabled")]
        DesktopUsesWebReportsEnabled = 51,

        [ZenneRixSettingsKey( "Export.Signature.Enabled")]
        ExportSignaturesEnabled = 52,

        /// <summary>
        /// AddressForwarding has an Enabled key, a Requirements key and two minimum/maximum pairs,
        /// for duration and for start days, at 55 to 58. Nothing here ties a minimum to its maximum
        /// or checks that one is below the other.
        /// </summary>
        [ZenneRixSettingsKey("AddressForwarding.Enabled")]
        AddressForwardingEnabled = 53,

        [ZenneRixSettingsKey( "AddressForwarding.Requirements")]
        AddressForwardingRequirements = 54,

        [ZenneRixSettingsKey( "AddressForwarding.Duration.Minimum")]
        AddressForwardingMinDuration = 55,

        [ZenneRixSettingsKey( "AddressForwarding.Duration.Maximum")]
        AddressForwardingMaxDuration = 56,

        [ZenneRixSettingsKey( "AddressForwarding.StartDays.Minimum")]
        AddressForwardingMinStartDays = 57,

        [ZenneRixSettingsKey( "AddressForwarding.StartDays.Maximum")]
        AddressForwardingMaxStartDays = 58,

        [ZenneRixSettingsKey("KioskPrintAgent.Log.KeepForDays")]
        KioskPrintAgentKeepLogDays = 59,

        [ZenneRixSettingsKey("AssetHistory.ApplyPhotoForward.Enabled")]
        AssetHistoryApplyPhotoForwardEnabled = 61,

        /// <summary>
        /// The email and SMS service-account keys sit next to each other at 62 and 63, and
        /// RecipSearch.ServiceAccount at 78 follows the same key pattern.
        /// </summary>
        [ZenneRixSettingsKey("Email.ServiceAccount")]
        DefaultEmailServiceAccount = 62,

        [ZenneRixSettingsKey("Sms.ServiceAccount")]
        DefaultSmsServiceAccount = 63,

        [ZenneRixSettingsKey("Mobile.PasswordCache.Duration")]
        MobilePasswordCacheDuration = 64,

        /// <summary>
        /// ForgotMyPassword and ClaimUserAccount each have an Enabled key and a Valid.Duration key;
        /// ClaimUserAccount also has a default group key at 69.
        /// </summary>
        [ZenneRixSettingsKey("ForgotMyPassword.Enabled")]
        ForgotMyPasswordEnabled = 65,

        [ZenneRixSettingsKey("ForgotMyPassword.Valid.Duration")]
        ForgotMyPasswordValidDuration = 66,

        [ZenneRixSettingsKey("ClaimUserAccount.Enabled")]
        ClaimUserAccountEnabled = 67,

        [ZenneRixSettingsKey("ClaimUserAccount.Valid.Duration")]
        ClaimUserAccountValidDuration = 68,
        
        [ZenneRixSettingsKey("ClaimUserAccount.Group.Default")]
        ClaimUserDefaultUserGroup = 69,

        [ZenneRixSettingsKey("PARENTCHILD.ENABLED")]
        ParentChildEnabled = 70,

        [ZenneRixSettingsKey("Web.Setting.DefaultClientId")]
        DefaultWebClientId = 71,

        [ZenneRixSettingsKey("Mobile.Photos.FullRes.Enabled")]
        MobilePhotosFullResEnabled = 72,

        /// <summary>
        /// Desktop and mobile login methods are separate keys, 73 and 75, with the desktop
        /// browser-type key at 74 between them.
        /// </summary>
        [ZenneRixSettingsKey("DesktopClient.Login.Method")]
        DesktopClientLoginMethod = 73,

        [ZenneRixSettingsKey("DesktopClient.Login.Delegated.BrowserType")]
        DesktopClientDelegatedSsoBrowserType = 74,

        [ZenneRixSettingsKey("Mobile.Login.Method")]
        MobileClientLoginMethod = 75,

        [ZenneRixSettingsKey("Mobile.ExpressSetup.Enabled")]
        MobileExpressSetupEnabled = 76,

        [ZenneRixSettingsKey("Mobile.ExpressSetup.CopyConfig")]
        MobileExpressSetupCopyConfig = 77,

        /// <summary>
        /// At 78, RecipSearchServiceAccount has the highest number. A new key needs a number not
        /// already used, since a repeated number would make two names alias one value in C#.
        /// </summary>
        [ZenneRixSettingsKey("RecipSearch.ServiceAccount")]
        RecipSearchServiceAccount = 78,

    }
}
