/*
 * Enumerates global setting keys, each member pairing a fixed integer with a dotted string name
 * through the ZenneRixSettingsKey attribute. Every number is written out, so moving or inserting
 * members does not shift existing values, and each setting is identified both by its number and by
 * the string attached to it.
 */
using Elvetix.Core.Configuration.Descriptions;

namespace Elvetix.Core.Configuration.Settings
{
    public enum GlobalSettingsKey
    {
        [ZenneRixSettingsKey("DESKTOP.CLICKONCE.URL")] DesktopClientClickOnceUrl = 1,

        [ZenneRixSettingsKey("MGMT.CLICKONCE.URL")] ManagementClickOnceUrl = 2,

        [ZenneRixSettingsKey("MGMT.IDLE.LOG_OUT_TIME")]
        ManagementConsoleIdleLogout = 3,

        [ZenneRixSettingsKey("WEB.PROFILE_ID.DEFAULT")]
        DefaultProfileId = 4,

        [ZenneRixSettingsKey("MOBILE.CONFIGURATION_ACCESS")]
        MobileConfigurationAccess = 5,

        [ZenneRixSettingsKey("BARCODE.SERVICE.URL")]
        BarcodeGeneratorServiceUrl = 6,

        [ZenneRixSettingsKey("WEB.DISPLAY.PROFILE_NAME_WITH_LOGO")]
        WebDisplayProfileNameWithLogo = 7,

        [ZenneRixSettingsKey("CUSTOM_VERSION")]
        CustomVersion = 8,

        [ZenneRixSettingsKey("MOBILE_SYNC.FLUSH_ASSET_QUEUE_INTERVAL")]
        FlushAssetQueueInterval = 9,

        [ZenneRixSettingsKey("MOBILE.AUTH_TOKEN.DURATION")]
        MobileAuthTokenDuration = 10,

        [ZenneRixSettingsKey("MOBILE.APP_UPDATES.ENABLED")]
        MobileAppUpdatesEnabled = 11,

        [ZenneRixSettingsKey("MOBILE_SYNC.MAX_CLOCK_SKEW")]
        MobileSyncMaxClockSkew = 12,

        [ZenneRixSettingsKey("MOBILE.ANDROID.ENABLED")] AndroidEnabled = 13,

        [ZenneRixSettingsKey("PASSWORD.SYSTEMUSER.COMPATIBILITY")]
        SystemUserPasswordCompatibility = 14,

        [ZenneRixSettingsKey("PASSWORD.SYSTEMUSER.HASH_COST")]
        SystemUserPasswordHashCost = 15,

        [ZenneRixSettingsKey("MOBILESYNC.PDTTRANSACTION.RETAIN_HISTORY.ENABLED")]
        RetainMobileSyncPdtTransactionHistory = 16,

        [ZenneRixSettingsKey("MOBILESYNC.SYNC_ALL_TODO_ITEMVARS.ENABLED")]
        MobileSync_SyncAllToDoItemVars = 17,

        /// <summary>
        /// DesktopServiceUrl is 21 but is listed before 20, and no member uses 18 or 19. Source
        /// order has no effect on values, so a new member needs a number no other member has;
        /// otherwise C# treats the two names as one value.
        /// </summary>
        [ZenneRixSettingsKey("DESKTOP.SERVICE.URL")]
        DesktopServiceUrl = 21,

        [ZenneRixSettingsKey("MOBILE.ALLOW_OLD_IOS_CLIENT_SYNC.ENABLED")]
        MobileAllowOldIosClientsToSyncEnabled = 20,

        /// <summary>
        /// From here the values jump to 100, then 600 to 602, 999 and 1000, so the next free number
        /// cannot be found by counting up from the last member.
        /// </summary>
        [ZenneRixSettingsKey("MOBILE.ANDROID.VERSION")]
        AndroidClientVersion = 100,

        [ZenneRixSettingsKey("DESKTOP.CLICKONCE.VERSION")]
        DesktopClickOnceVersion = 600,

        [ZenneRixSettingsKey("MGMT.CLICKONCE.VERSION")]
        ManagementClickOnceVersion = 601,

        [ZenneRixSettingsKey("MGMT.SWEEPS.ENABLED")]
        SweepsManagementEnabled = 602,

        [ZenneRixSettingsKey("DATABASE.INSTANCE_ID")]
        DatabaseInstanceId = 999,

        [ZenneRixSettingsKey("TENANTID")]
        TenantId = 1000,
    }
}
