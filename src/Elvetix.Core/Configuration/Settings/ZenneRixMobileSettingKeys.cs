/*
 * Enumerates mobile client setting keys by number only; unlike the other key enums, its members
 * carry no string key attribute. Members are grouped by topic rather than by number, so values
 * appear out of order, for example ServerUpdateUrl at 117 among the server keys and
 * MobileConfigAccess at 9999. Finding the next free number means scanning every value: the highest
 * below 9999 is 166, and no member uses 11, 13, 51 or 52.
 */
using Elvetix.Core.Configuration.Descriptions;

namespace Elvetix.Core.Configuration.Settings
{
    public enum ZenneRixMobileSettingKeys
    {
        ServerName = 1,
        ServerPort = 2,
        ServerConnectionTimeout = 3,
        ServerServiceReturnTimeout = 4,
        SyncServiceDirectory = 5,
        SyncServiceEndPoint = 6,
        SyncServiceUseSsl = 7,
        /// <summary>
        /// 117 sits among the first server keys. Source order has no effect on values, so a member
        /// can be placed near related keys whatever its number.
        /// </summary>
        ServerUpdateUrl = 117,
        DatabaseFilePath = 8,
        SyncClockWithServer = 9,
        SyncBackgroundUploadEnabled = 10,
        SyncBackgroundUploadInterval = 12,
        AutoSyncEnabled = 14,
        AutoSyncAdapterName = 15,
        AutoSyncType = 16,
        AutoSyncCountDownValue = 17,
        SyncCheckForUpdateEnabled = 18,
        LargeFontsEnabled = 19,
        LogOffAfterSyncEnabled = 20,
        PrintOnRecUpdEnabled = 21,
        PrintOnSortEnabled = 22,
        PrintOnDeliveryEnabled = 23,
        PrinterComPort = 24,
        AlertWhenItemNotFoundEnabled = 25,
        ShowTaskBarWinCeEnabled = 26,
        FullScreenModeEnabled = 27,
        MainScreenRecUpdButtonText = 28,
        MainScreenSortButtonText = 29,
        MainScreenToDoListButtonText = 30,
        MainScreenSyncButtonText = 31,
        /// <summary>
        /// Button text keys are 28 to 32 and visibility keys 56 to 59, with the search button apart
        /// at 140 for text and 132 for visibility. The sync button has a text key but no visible
        /// key.
        /// </summary>
        MainScreenSearchButtonText = 140,
        MainScreenExitButtonText = 32,
        DebugWriteSubmittedTransactionsToFileEnabled = 34,
        DownloadItemVarValuesEnabled = 54,
        ApplicationTitleText = 55,
        MainScreenRecUpdButtonVisible = 56,
        MainScreenSortButtonVisible = 57,
        MainScreenToDoButtonVisible = 58,
        MainScreenSearchButtonVisible = 132,
        MainScreenExitButtonVisible = 59,
        FileUploadRemoteServerUrl = 60,
        FileUploadLocalServerUrl = 73,
        FileUploadDefaultFileSelection = 74,
        MouseGesturesEnabled = 75,
        StorageCardDirectory = 76,
        DeviceBarcodeScannerEnabled = 77,
        DeviceMagStripReaderEnabled = 78,
        DeviceBarcodeScannerVibrateEnabled = 79,
        DeviceBarcodeScannerVibrateWhenVolumeOffEnabled = 80,
        StorageCardDirectoryOverride = 98,
        BackupGraphicsEnabled = 99,
        SyncUploadMaxNumberOfImages = 100,
        SyncRecipientDifferentialEnabled = 101,
        SyncCompressionEnabled = 102,
        PlayNotificationsOnSyncSuccessfulEnabled = 103,
        SyncDownloadProfiles = 104,
        SuspendAfterSyncEnabled = 116,
        DisconnectActiveSyncAfterSyncEnabled = 121,
        LaunchAfterSync = 122,
        DimBackgroundForMessageBoxesEnabled = 107,
        CustomIntraMobileVersion = 108,
        DeviceCameraEnabled = 109,
        DeviceCameraIndex = 123,
        ImageCaptureAudioFile = 110,
        ExpressDeploymentAlternateScreenEnabled = 114,
        DisplayEmpIdEnabled = 115,
        /// <summary>
        /// Many settings come as triples for the RecUpd, Sort and Delivery screens, such as default
        /// status at 35 to 37 and signature required at 66 to 68.
        /// </summary>
        DefaultStatusRecUpd = 35,
        DefaultStatusDelivery = 36,
        DefaultStatusSort = 37,
        AllowDuplicateAssets = 38,
        ShowFlagsRecUpd = 39,
        /// <summary>
        /// ShowFlagsSort is 111, outside the 39 and 40 used for the RecUpd and Delivery flags, so a
        /// triple's numbers cannot be derived by adding to one of them.
        /// </summary>
        ShowFlagsSort = 111,
        ShowFlagsDelivery = 40,
        ProcessRelationships = 41,
        DecodePurolatorBarcodesEnabled = 42,
        FlipSignaturePanel = 43,
        ShowParentIdRecUpd = 44,
        ShowParentIdSort = 45,
        ShowParentIdDelivery = 46,
        ShowLocationRecUpd = 47,
        ToDoAutoGoToUpdateOnScanEnabled = 48,
        AddDeliveryAssetToManifestKeyCode = 49,
        RecipLocSearchType = 50,
        RecipLocPreviewMode = 137,
        RecipLocUseCachedListEnabled = 53,
        ToDoSmsUpdateNotificationEnabled = 61,
        ToDoSmsUpdateNotifySystemEnabled = 62,
        DefaultCurrentIdRecUpd = 63,
        DefaultCurrentIdSort = 64,
        StatusScanPrefix = 65,
        SignatureRequiredRecUpd = 66,
        SignatureRequiredSort = 67,
        SignatureRequiredDelivery = 68,
        SignatureRequiredStatusRecUpd = 69,
        SignatureRequiredStatusSort = 70,
        SignatureRequiredStatusDelivery = 71,
        VerifyRecipLocEnabled = 72,
        RecipLocVerifyDisabledLookup = 138,
        AdvancedRelationshipsEnabled = 81,
        /// <summary>
        /// Asset id generation has one Enabled key per screen at 82 to 84, then a shared prefix key
        /// at 85 and a length key at 112.
        /// </summary>
        AutoGenerateAssetIdRecUpdEnabled = 82,
        AutoGenerateAssetIdSortEnabled = 83,
        AutoGenerateAssetIdDeliveryEnabled = 84,
        AutoGenerateAssetIdPrefix = 85,
        AutoGenerateAssetIdLength = 112,
        RecipLocScreenExtendedInfo = 106,
        ToDoScreenDockNameColumnEnabled = 33,
        ToDoSummaryGroupByAdditionalColumns = 86,
        ToDoSummaryGridViewColumns = 87,
        ToDoSummaryGridSortByColumn = 88,
        ToDoSummaryGridSortDirection = 89,
        ToDoSummaryGridSortLockEnabled = 124,
        DeliveryScreenFilterOnColumns = 90,
        DeliveryScreenCurrentIdColumn = 133,
        ToDoDetailsGridViewColumns = 91,
        ToDoSummaryGridCellHighlightingEnabled = 92,
        ToDosEnabled = 93,
        SignatureRequirementsNotesCaptionRecUpd = 94,
        SignatureRequirementsNotesMessageRecUpd = 95,
        SignatureRequirementsSignatureAndNotesCaptionRecUpd = 96,
        SignatureRequirementsSignatureAndNotesMessageRecUpd = 97,
        DownloadAdditionalRecipientRecipVars = 105,
        NegativeFeedbackAudioFile = 113,
        StatusLockRecUpdEnabled = 118,
        StatusLockSortEnabled = 119,
        StatusLockDeliveryEnabled = 120,
        DefaultPrinterLabelIdRecUpd = 125,
        DefaultPrinterLabelIdSort = 126,
        DefaultPrinterLabelIdDelivery = 127,
        BackgroundDownloadSyncDataParts = 128,
        BackgrounddownloadSyncInterval = 129,
        DeliveryScreenAssetSelectionPattern = 130,
        ToDoUpdateAssetUsingOwnerID = 131,
        RecUpdManifestGridVisibleColumns = 134,
        SortManifestGridVisibleColumns = 135,
        DeliveryManifestGridVisibleColumns = 136,
        /// <summary>
        /// DeliveryToDoGridVisibleColumns is 149, apart from the three manifest grid keys at 134 to
        /// 136.
        /// </summary>
        DeliveryToDoGridVisibleColumns = 149,
        SearchUrl = 139,
        ProcessToDosLocallyEnabled = 141,
        ToDosNeverAutoAddAssetEnabled = 142,
        DeliveryRequireAllAssetsScannedToSubmitEnabled = 143,
        DeviceGpsEnabled = 144,
        GpsRecordAssetPositionEnabled = 145,
        GpsRecordAssetPositionMaxDataAge = 146,
        GpsPositionTrackingInterval = 147,
        DeliveryOnlyCurrentToDoItemsAllowed = 148,
        CarrierRelationshipValidationRequired = 150,
        DebugLogManifestEnabled = 151,

        #region Server Side Printing Configuration

        /// <summary>
        /// Label id and printer name form a pair for each of RecUpd, Sort and Delivery, 152 to 157,
        /// so in this block label ids are even and printer names odd.
        /// </summary>
        ServerPrintRecUpdLabelId = 152,
        ServerPrintRecUpdPrinterName = 153,
        ServerPrintSortLabelId = 154,
        ServerPrintSortPrinterName = 155,
        ServerPrintDeliveryLabelId = 156,
        ServerPrintDeliveryPrinterName = 157,

        #endregion


        MainExitButtonAction = 158,
        RecUpdStatuses = 159,
        SortStatuses = 160,
        ToDoStatuses = 161,
        ItemVarMaxLength = 162,
        HistoryVarMaxLength = 163,
        DebugSignatureBackupDirectory = 164,
        DebugLogQueriesEnabled = 165,
        StatusNotSpecifiedNotificationDisabled = 166,
        /// <summary>
        /// 9999 lies far outside the 1 to 166 range used by every other member, so counting up from
        /// the highest regular key will not reach it.
        /// </summary>
        MobileConfigAccess = 9999,
    }
}
