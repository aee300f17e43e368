using Elvetix.Core.Configuration.Descriptions;

namespace Elvetix.Core.Configuration.Settings
{
	public enum ClientSettingsKey
	{
		/// <summary>
		/// The attribute string is the only link between a member and its key. Renaming a member
		/// leaves its key as it was, while editing the string changes which setting the member
		/// points at. The two designer members share the "Designer.DefaultLabelSize" prefix and
		/// differ only in the last part.
		/// </summary>
		[ZenneRixSettingsKey("Designer.DefaultLabelSize.Height")]
		DesignerDefaultLabelHeight = 1,
		[ZenneRixSettingsKey("Designer.DefaultLabelSize.Width")]
		DesignerDefaultLabelWidth = 2,
		[ZenneRixSettingsKey("Designer.LoadTemplate")]
		DesignerLoadTemplateEnabled = 3,
		[ZenneRixSettingsKey("Designer.ShowGridlines")]
		DesignerShowGridlines = 4,
		/// <summary>
		/// Value 5 is skipped between DesignerShowGridlines (4) and MainDefaultScreen (6). Because
		/// numbering is explicit, a new member needs a number no other member uses, unless it is
		/// meant as a second name of that member.
		/// </summary>
		[ZenneRixSettingsKey("Main.Default.Screen")]
		MainDefaultScreen = 6,
		[ZenneRixSettingsKey("Main.Default.ReceiveStatus")]
		MainDefaultReceiveStatus = 7,
		[ZenneRixSettingsKey("Main.Default.SortStatus")]
		MainDefaultSortStatus = 8,
		[ZenneRixSettingsKey("Main.Submit.Shortcut")]
		MainSubmitShortcut = 9,
		[ZenneRixSettingsKey("Main.Carrier.Enabled")]
		MainCarrierEnabled = 10,
		[ZenneRixSettingsKey("Main.ShowNullHistvar.Enabled")]
		MainShowNullHistoryVarEnabled = 11,
		[ZenneRixSettingsKey("Main.ShowNullItemvar.Enabled")]
		MainShowNulItemVarEnabled = 12,
		/// <summary>
		/// Key strings are kept exactly as written, casing included. The post-sort family uses
		/// "Postsort", while the post-receive keys use both "PostReceive" (value 17) and
		/// "Postreceive" (values 50 to 54).
		/// </summary>
		[ZenneRixSettingsKey("Postsort.Label.Copies")]
		PostSortLabelCopies = 13,
		[ZenneRixSettingsKey("Postsort.Label.Enabled")]
		PostSortLabelEnabled = 14,
		[ZenneRixSettingsKey("Postsort.Label.Printer")]
		PostSortLabelPrinter = 15,
		[ZenneRixSettingsKey("Postsort.Label.ID")]
		PostSortLabelId = 16,
		[ZenneRixSettingsKey("PostReceive.Reports.Enabled")]
		ManifestReportsEnabled_RecUpd = 17,
		[ZenneRixSettingsKey("Search.Default.Output")]
		SearchDefaultOutputs = 18,
		[ZenneRixSettingsKey("Search.Default.NumRecords")]
		SearchDefaultNumRecords = 19,
		[ZenneRixSettingsKey("Signature.Enabled")]
		SignatureEnabled = 20,
		[ZenneRixSettingsKey("Signature.Port")]
		SignaturePort = 21,
		[ZenneRixSettingsKey("Signature.Sensitivity")]
		SignatureSensitivity = 22,
		[ZenneRixSettingsKey("Signature.Type")]
		SignatureType = 23,
		/// <summary>
		/// The two Topaz members take 303 and 320, well away from the other signature members (20
		/// to 23 and 267). Ordered by value, they land among the recipient, single-item and login
		/// members in the 300 range rather than beside SignaturePort.
		/// </summary>
		[ZenneRixSettingsKey("Signature.Topaz.TabletBounds")]
		SignatureTopazTabletBounds = 303,
		[ZenneRixSettingsKey("Signature.Topaz.TabletType")]
		SignatureTopazTabletType = 320,
		/// <summary>
		/// Values 24 through 32 are unused between SignatureType (23) and SystemVersion (33).
		/// </summary>
		[ZenneRixSettingsKey("System.Version")]
		SystemVersion = 33,
		[ZenneRixSettingsKey("WebCamera.Enabled")]
		WebCameraEnabled = 34,
		[ZenneRixSettingsKey("WebCamera.Id")]
		WebCameraId = 35,
		[ZenneRixSettingsKey("File.QuickAttach.Folder")]
		FileQuickAttachFolder = 36,
		[ZenneRixSettingsKey("File.QuickAttach.FileType")]
		FileQuickAttachFileType = 37,
		[ZenneRixSettingsKey("Asset.Prefix")]
		AssetPrefix = 38,
		[ZenneRixSettingsKey("Asset.Unique.GenerationMethod")]
		AssetUniqueGenerationMethod = 39,
		[ZenneRixSettingsKey("Asset.Unique.Length")]
		AssetUniqueLength = 40,
		[ZenneRixSettingsKey("Asset.History.Enabled")]
		ScanHistoryScreenEnabled = 41,
		[ZenneRixSettingsKey("Asset.Attachments.Enabled")]
		AssetAttachmentsEnabled = 42,
		[ZenneRixSettingsKey("Flag.Intrusive")]
		FlagIntrusiveEnabled = 43,
		[ZenneRixSettingsKey("Main.LargeIcon.Toolbar")]
		MainLargeIconToolbar = 44,
		[ZenneRixSettingsKey("Main.LargeIcon.Menu")]
		MainLargeIconMenu = 45,
		[ZenneRixSettingsKey("Main.LargeFont.Enabled")]
		MainLargeFontEnabled = 46,
		/// <summary>
		/// Values 47 and 48 are unused, so DefaultReportFormat follows MainLargeFontEnabled (46) at
		/// 49.
		/// </summary>
		[ZenneRixSettingsKey("Main.Reports.Format")]
		DefaultReportFormat = 49,
		[ZenneRixSettingsKey("Postreceive.Label.ID")]
		PostReceiveLabelId = 50,
		[ZenneRixSettingsKey("Postreceive.Label.Enabled")]
		PostReceiveLabelEnabled = 51,
		[ZenneRixSettingsKey("Postreceive.Label.Normal")]
		PostReceiveLabelNormalEnabled = 52,
		[ZenneRixSettingsKey("Postreceive.Label.Copies")]
		PostReceiveLabelCopies = 53,
		[ZenneRixSettingsKey("Postreceive.Label.Printer")]
		PostReceiveLabelPrinter = 54,
		[ZenneRixSettingsKey("Recipient.Label.ID")]
		RecipientLabelId = 55,
		[ZenneRixSettingsKey("Recipient.Label.Printer")]
		RecipientPrinterName = 56,
		[ZenneRixSettingsKey("Recipient.Filter.InitialFocus")]
		RecipientFilterInitialFocus = 57,
		[ZenneRixSettingsKey("Recipient.Filter.FilterType")]
		RecipientFilterType = 58,
		[ZenneRixSettingsKey("Sort.NewItems.Prohibit")]
		SortProhibitNewItems = 59,
		[ZenneRixSettingsKey("Recipient.LazyLoad.Enabled")]
		RecipientLazyLoadEnabled = 60,
		[ZenneRixSettingsKey("Main.AdvRels.Enabled")]
		AdvancedRelationshipsEnabled = 61,
		[ZenneRixSettingsKey("Sort.Mode")]
		SortMode = 62,
		[ZenneRixSettingsKey("Sort.DefaultValue.ItemVar")]
		SortItemVarDefaultValue = 260,
		[ZenneRixSettingsKey("Receive.DefaultValue.ItemVar")]
		ReceiveItemVarDefaultValue = 261,
		[ZenneRixSettingsKey("Sort.Required.ItemVar")]
		SortItemVarRequired = 262,
		[ZenneRixSettingsKey("Receive.Required.ItemVar")]
		ReceiveItemVarRequired = 263,
		/// <summary>
		/// Numbering drops back to 151 here and runs without a break to 170. Nothing earlier uses
		/// 151 to 170, and 63 to 150 stay unused.
		/// </summary>
		[ZenneRixSettingsKey("Sort.InitialFocus.Field")]
		SortInitialFocusField = 151,
		[ZenneRixSettingsKey("Receive.InitialFocus.Field")]
		ReceiveInitialFocusField = 152,
		[ZenneRixSettingsKey("Sort.Recipient.HighlightRules")]
		SortRecipHighlightRules = 153,
		[ZenneRixSettingsKey("Main.Label.PreferredPrintMethod")]
		PreferredLabelPrintMethod = 154,
		[ZenneRixSettingsKey("ToDo.View.Columns")]
		ToDoViewColumns = 155,
		[ZenneRixSettingsKey("ToDo.AssetNotInToDoList.Action")]
		ToDoAssetNotInToDoListAction = 156,
		[ZenneRixSettingsKey("ToDo.Alert.Type")]
		ToDoAlertType = 157,
		[ZenneRixSettingsKey("ToDo.Printer")]
		ToDoPrinterName = 158,
		[ZenneRixSettingsKey("ToDo.Search.LookupField")]
		ToDoSearchLookupField = 159,
		[ZenneRixSettingsKey("ToDo.Enabled")]
		ToDoEnabled = 160,
		[ZenneRixSettingsKey("PostToDo.Label.Copies")]
		PostToDoLabelCopies = 161,
		[ZenneRixSettingsKey("PostToDo.Label.Enabled")]
		PostToDoLabelEnabled = 162,
		[ZenneRixSettingsKey("PostToDo.Label.Printer")]
		PostToDoLabelPrinter = 163,
		[ZenneRixSettingsKey("PostToDo.Label.ID")]
		PostToDoLabelId = 164,
		[ZenneRixSettingsKey("ToDo.Sort.Mode")]
		ToDoSortMode = 165,
		[ZenneRixSettingsKey("Receive.Layout.Default")]
		ReceiveDefaultLayout = 166,
		[ZenneRixSettingsKey("Sort.Layout.Default")]
		SortDefaultLayout = 167,
		[ZenneRixSettingsKey("ToDo.Layout.Default")]
		ToDoDefaultLayout = 168,
		[ZenneRixSettingsKey("ToDo.InitialFocus.Field")]
		ToDoInitialFocusField = 169,
		[ZenneRixSettingsKey("ToDo.Default.Status")]
		ToDoDefaultStatus = 170,
		[ZenneRixSettingsKey("ToDo.DefaultValue.ItemVar")]
		ToDoItemVarDefaultValue = 264,
		[ZenneRixSettingsKey("ToDo.Required.ItemVar")]
		ToDoItemVarRequired = 265,
		/// <summary>
		/// A separate run starts at 211, leaving 171 to 210 unused.
		/// </summary>
		[ZenneRixSettingsKey("Main.InfoVars.Cache.Enabled")]
		MainCacheVars = 211,
		[ZenneRixSettingsKey("Main.Recipients.ClearAfterSubmit")]
		ClearRecipientsAfterSubmitManifest = 212,

		[ZenneRixSettingsKey("Search.ProcessCarrierRelationships.Enabled")]
		SearchProcessCarrierRelationship = 213,

		[ZenneRixSettingsKey("Receive.ApplyItemVarsToAll.Enabled")]
		ReceiveApplyItemVarsToAll = 214,
		[ZenneRixSettingsKey("Receive.ItemVarLookup.Enabled")]
		ReceiveItemVarLookupEnabled = 215,
		[ZenneRixSettingsKey("Sort.ApplyItemVarsToAll.Enabled")]
		SortApplyItemVarsToAll = 216,
		[ZenneRixSettingsKey("Sort.ItemVarLookup.Enabled")]
		SortItemVarLookupEnabled = 217,
		[ZenneRixSettingsKey("ToDo.ApplyItemVarsToAll.Enabled")]
		ToDoApplyItemVarsToAll = 218,
		[ZenneRixSettingsKey("ToDo.ItemVarLookup.Enabled")]
		ToDoItemVarLookupEnabled = 219,

		[ZenneRixSettingsKey("RecUpd.CarrierRel.Requirement.Type")]
		RecUpdCarrierRelRequirement = 220,
		[ZenneRixSettingsKey("Sort.CarrierRel.Requirement.Type")]
		SortCarrierRelRequirement = 221,
		[ZenneRixSettingsKey("ToDo.CarrierRel.Requirement.Type")]
		ToDoCarrierRelRequirement = 222,

		[ZenneRixSettingsKey("RecUpd.Asset.AutoGen.OnTabPress")]
		RecUpdAssetAutoGenOnTabPress = 223,
		[ZenneRixSettingsKey("Sort.Asset.AutoGen.OnTabPress")]
		SortAssetAutoGenOnTabPress = 224,
		[ZenneRixSettingsKey("ToDo.Asset.AutoGen.OnTabPress")]
		ToDoAssetAutoGenOnTabPress = 225,

		[ZenneRixSettingsKey("RecUpd.Asset.Prohibit")]
		RecUpdProhibitAssets = 226,
		[ZenneRixSettingsKey("Sort.Asset.Prohibit")]
		SortProhibitAssets = 227,

		[ZenneRixSettingsKey("RecUpd.OwnerLookup.Enabled")]
		RecUpdLookupDestination = 228,
		[ZenneRixSettingsKey("Sort.OwnerLookup.Enabled")]
		SortLookupDestination = 229,
		[ZenneRixSettingsKey("ToDo.OwnerLookup.Enabled")]
		ToDoLookupDestination = 230,

		[ZenneRixSettingsKey("RecUpd.ScreenName")]
		RecUpdScreenName = 231,
		[ZenneRixSettingsKey("Sort.ScreenName")]
		SortScreenName = 232,
		[ZenneRixSettingsKey("ToDo.ScreenName")]
		ToDoScreenName = 233,

		[ZenneRixSettingsKey("RecUpd.CurrentId.Default")]
		RecUpdDefaultCurrentId = 234,
		[ZenneRixSettingsKey("Sort.CurrentId.Default")]
		SortDefaultCurrentId = 235,
		[ZenneRixSettingsKey("ToDo.CurrentId.Default")]
		ToDoDefaultCurrentId = 236,

		[ZenneRixSettingsKey("RecUpd.CurrentId.Text")]
		RecUpdCurrentIdText = 237,
		[ZenneRixSettingsKey("Sort.CurrentId.Text")]
		SortCurrentIdText = 238,
		[ZenneRixSettingsKey("ToDo.CurrentId.Text")]
		ToDoCurrentIdText = 239,

		[ZenneRixSettingsKey("RecUpd.HeaderLabel.ID")]
		RecUpdHeaderLabelId = 240,
		[ZenneRixSettingsKey("Sort.HeaderLabel.ID")]
		SortHeaderLabelId = 241,
		[ZenneRixSettingsKey("ToDo.HeaderLabel.ID")]
		ToDoHeaderLabelId = 242,

		[ZenneRixSettingsKey("RecUpd.FooterLabel.ID")]
		RecUpdFooterLabelId = 243,
		[ZenneRixSettingsKey("Sort.FooterLabel.ID")]
		SortFooterLabelId = 244,
		[ZenneRixSettingsKey("ToDo.FooterLabel.ID")]
		ToDoFooterLabelId = 245,

		[ZenneRixSettingsKey("RecUpd.Manifest.AltReportId")]
		ManifestAlternateReportId_RecUpd = 246,

		/// <summary>
		/// The weight scale pair takes 247 and 248, and DefaultSearchType takes 250, so 249 is
		/// unused.
		/// </summary>
		[ZenneRixSettingsKey("WeightScale.Type")]
		WeightScaleType = 247,
		[ZenneRixSettingsKey("WeightScale.ComPort")]
		WeightScaleComPort = 248,

		[ZenneRixSettingsKey("Search.SearchType.Default")]
		DefaultSearchType = 250,

		[ZenneRixSettingsKey("Asset.History.MaxNumRecords")]
		AssetHistoryMaxNumRecords = 251,
		/// <summary>
		/// Numbering resumes at 266, right after the item-variable run 260 to 265, which leaves 252
		/// to 259 unused.
		/// </summary>
		[ZenneRixSettingsKey("Main.FullScreen.Enabled")]
		FullScreenModeEnabled = 266,
		[ZenneRixSettingsKey("Signature.CaptureType")]
		SignatureCaptureType = 267,

		[ZenneRixSettingsKey("RecUpd.ParentId.Enabled")]
		ParentIdEnabled_RecUpd = 268,
		[ZenneRixSettingsKey("Sort.ParentId.Enabled")]
		ParentIdEnabled_Sort = 269,
		[ZenneRixSettingsKey("ToDo.ParentId.Enabled")]
		ParentIdEnabled_ToDo = 270,

		[ZenneRixSettingsKey("Sort.ManifestReport.Enabled")]
		ManifestReportsEnabled_Sort = 271,
		[ZenneRixSettingsKey("ToDo.ManifestReport.Enabled")]
		ManifestReportsEnabled_ToDo = 272,

		[ZenneRixSettingsKey("Sort.Manifest.AltReportId")]
		ManifestAlternateReportId_Sort = 273,
		[ZenneRixSettingsKey("ToDo.Manifest.AltReportId")]
		ManifestAlternateReportId_ToDo = 274,

		[ZenneRixSettingsKey("UI.TouchMode")]
		TouchMode = 275,

		[ZenneRixSettingsKey("PO.PromptWhenNoItemsReceived")]
		PoPromptWhenNoItemsReceived = 276,
		[ZenneRixSettingsKey("UI.Theme")]
		Theme = 277,

		[ZenneRixSettingsKey("Reports.AssetDetails.ReportId")]
		AssetDetailsReport = 278,
		[ZenneRixSettingsKey("Reports.SearchExport.ReportId")]
		SearchExportReport = 279,
		[ZenneRixSettingsKey("Reports.SearchExport.Format")]
		SearchExportReportFormat = 280,
		[ZenneRixSettingsKey("Reports.AssetDetails.Format")]
		AssetDetailsReportFormat = 281,
		[ZenneRixSettingsKey("Receive.ManifestReport.Format")]
		ReceiveManifestReportFormat = 282,
		[ZenneRixSettingsKey("Sort.ManifestReport.Format")]
		SortManifestReportFormat = 283,
		[ZenneRixSettingsKey("ToDo.ManifestReport.Format")]
		ToDoManifestReportFormat = 284,

		/// <summary>
		/// The two AllowConfigure keys carry an "ItemVars" prefix and no screen prefix. The
		/// per-screen ApplyItemVarsToAll and ItemVarLookup keys, by contrast, take 214 to 219.
		/// </summary>
		[ZenneRixSettingsKey("ItemVars.ApplyToAll.AllowConfigure")]
		AllowConfigureItemVarsApplyToAll = 285,
		[ZenneRixSettingsKey("ItemVars.Lookup.AllowConfigure")]
		AllowConfigureItemVarLookup = 286,

		[ZenneRixSettingsKey("RecUpd.Status.StatusList")]
		RecUpdStatusList = 287,
		[ZenneRixSettingsKey("Sort.Status.StatusList")]
		SortStatusList = 288,
		[ZenneRixSettingsKey("ToDo.Status.StatusList")]
		ToDoStatusList = 289,

		/// <summary>
		/// Tag's key is the single word "Tag", with no dotted prefix.
		/// </summary>
		[ZenneRixSettingsKey("Tag")]
		Tag = 290,

		[ZenneRixSettingsKey("AdvRel.EnabledList")]
		AdvRelEnabledList = 291,

		[ZenneRixSettingsKey("RecUpd.Signature.Required")]
		RecUpdSignatureRequired = 292,
		[ZenneRixSettingsKey("Sort.Signature.Required")]
		SortSignatureRequired = 293,
		[ZenneRixSettingsKey("ToDo.Signature.Required")]
		ToDoSignatureRequired = 294,
		[ZenneRixSettingsKey("RecUpd.Photo.Required")]
		RecUpdPhotoRequired = 295,
		[ZenneRixSettingsKey("Sort.Photo.Required")]
		SortPhotoRequired = 296,
		[ZenneRixSettingsKey("ToDo.Photo.Required")]
		ToDoPhotoRequired = 297,

		[ZenneRixSettingsKey("Recipient.CustomView.Enabled")]
		RecipientCustomViewEnabled = 298,
		[ZenneRixSettingsKey("Recipient.CustomView.ConfigurationSet")]
		RecipientCustomViewConfigurationSet = 299,
		[ZenneRixSettingsKey("Recipient.CustomView.Caption")]
		RecipientCustomViewCaption = 300,
		[ZenneRixSettingsKey("Recipient.CustomView.UpdateMethod")]
		RecipientCustomViewUpdateMethod = 301,
		[ZenneRixSettingsKey("Recipient.View.Default")]
		RecipientViewDefault = 302,

		/// <summary>
		/// Only Receive and Sort have a single-item mode member, at 304 and 305, on either side of
		/// SignatureTopazTabletBounds (303).
		/// </summary>
		[ZenneRixSettingsKey("Receive.SingleItemMode.Enabled")]
		ReceiveSingleItemModeEnabled = 304,
		[ZenneRixSettingsKey("Sort.SingleItemMode.Enabled")]
		SortSingleItemModeEnabled = 305,

		[ZenneRixSettingsKey("PO.QuantityEditButton.Enabled")]
		PoQuantityEditButtonEnabled = 306,

		/// <summary>
		/// In each screen's manifest set, Enabled and PrinterName take adjacent numbers (307 and
		/// 308 for RecUpd). The Copies member comes from a later run, 313 to 315, so a screen's
		/// three values are not consecutive.
		/// </summary>
		[ZenneRixSettingsKey("RecUpd.Manifest.PrintSilently.Enabled")]
		RecUpdPrintManifestSilentlyEnabled = 307,
		[ZenneRixSettingsKey("RecUpd.Manifest.PrinterName")]
		RecUpdManifestPrinterName = 308,
		[ZenneRixSettingsKey("RecUpd.Manifest.PrintSilently.Copies")]
		RecUpdPrintManifestCopies = 313,
		[ZenneRixSettingsKey("Sort.Manifest.PrintSilently.Enabled")]
		SortPrintManifestSilentlyEnabled = 309,
		[ZenneRixSettingsKey("Sort.Manifest.PrinterName")]
		SortManifestPrinterName = 310,
		[ZenneRixSettingsKey("Sort.Manifest.PrintSilently.Copies")]
		SortPrintManifestCopies = 314,
		[ZenneRixSettingsKey("ToDo.Manifest.PrintSilently.Enabled")]
		ToDoPrintManifestSilentlyEnabled = 311,
		[ZenneRixSettingsKey("ToDo.Manifest.PrinterName")]
		ToDoManifestPrinterName = 312,
		[ZenneRixSettingsKey("ToDo.Manifest.PrintSilently.Copies")]
		ToDoPrintManifestCopies = 315,
		[ZenneRixSettingsKey("ToDo.AllowAddToManifest.Enabled")]
		ToDoAllowAddToManifestEnabled = 316,

		/// <summary>
		/// LoginMethod and LoginDelegatedBrowserType take 317 and 318, SignatureTopazTabletType
		/// holds 320, and WebCameraType jumps to 330. That leaves 319 and 321 to 329 unused.
		/// </summary>
		[ZenneRixSettingsKey("Login.Method")]
		LoginMethod = 317,
		[ZenneRixSettingsKey("Login.Delegated.BrowserType")]
		LoginDelegatedBrowserType = 318,
		[ZenneRixSettingsKey("WebCamera.Type")]
		WebCameraType = 330,

		// Other names of the members above, as the client parts spell them. Each carries the same
		// setting key, so the key is found whichever name the value is shown by.
		[ZenneRixSettingsKey("Sort.Mode")]
		DefaultSortMode = SortMode,
		/// <summary>
		/// Each second name is the same constant as its target. A switch therefore cannot list both
		/// names as separate case labels, since C# rejects duplicate case values. Enum.ToString or
		/// Enum.GetName on the shared value may return either name.
		/// </summary>
		[ZenneRixSettingsKey("Receive.Layout.Default")]
		ReceiveDefaultScreenLayout = ReceiveDefaultLayout,
		[ZenneRixSettingsKey("Sort.Layout.Default")]
		SortDefaultScreenLayout = SortDefaultLayout,
		[ZenneRixSettingsKey("ToDo.Layout.Default")]
		ToDoDefaultScreenLayout = ToDoDefaultLayout,
		/// <summary>
		/// NPIP has the same value as MainCarrierEnabled (10) and the same key
		/// "Main.Carrier.Enabled".
		/// </summary>
		[ZenneRixSettingsKey("Main.Carrier.Enabled")]
		NPIP = MainCarrierEnabled,
		[ZenneRixSettingsKey("Sort.ItemVarLookup.Enabled")]
		LookupItemVarValuesEnabled = SortItemVarLookupEnabled,
		[ZenneRixSettingsKey("Receive.ItemVarLookup.Enabled")]
		ReceiveLookupItemVarValuesEnabled = ReceiveItemVarLookupEnabled,
		[ZenneRixSettingsKey("ToDo.ItemVarLookup.Enabled")]
		ToDoLookupItemVarValuesEnabled = ToDoItemVarLookupEnabled,
		[ZenneRixSettingsKey("Sort.ApplyItemVarsToAll.Enabled")]
		ApplyItemVarsToAllItemsEnabled = SortApplyItemVarsToAll,
		[ZenneRixSettingsKey("Receive.ApplyItemVarsToAll.Enabled")]
		ReceiveApplyItemVarsToAllItemsEnabled = ReceiveApplyItemVarsToAll,
		[ZenneRixSettingsKey("ToDo.ApplyItemVarsToAll.Enabled")]
		ToDoApplyItemVarsToAllItemsEnabled = ToDoApplyItemVarsToAll,
		[ZenneRixSettingsKey("Sort.OwnerLookup.Enabled")]
		SortLookupDestinationEnabled = SortLookupDestination,
		/// <summary>
		/// The Receive-named second names point at RecUpd members; for example,
		/// ReceiveLookupDestinationEnabled equals RecUpdLookupDestination, 228.
		/// </summary>
		[ZenneRixSettingsKey("RecUpd.OwnerLookup.Enabled")]
		ReceiveLookupDestinationEnabled = RecUpdLookupDestination,
		[ZenneRixSettingsKey("ToDo.OwnerLookup.Enabled")]
		ToDoLookupDestinationEnabled = ToDoLookupDestination,
		[ZenneRixSettingsKey("Sort.CurrentId.Default")]
		DefaultCurrentStatesEnabled = SortDefaultCurrentId,
		[ZenneRixSettingsKey("RecUpd.CurrentId.Default")]
		ReceiveDefaultCurrentStatesEnabled = RecUpdDefaultCurrentId,
		[ZenneRixSettingsKey("ToDo.CurrentId.Default")]
		ToDoDefaultCurrentStatesEnabled = ToDoDefaultCurrentId,
		[ZenneRixSettingsKey("Sort.ParentId.Enabled")]
		SortParentIdEnabled = ParentIdEnabled_Sort,
		[ZenneRixSettingsKey("RecUpd.ParentId.Enabled")]
		ReceiveParentIdEnabled = ParentIdEnabled_RecUpd,
		[ZenneRixSettingsKey("ToDo.ParentId.Enabled")]
		ToDoParentIdEnabled = ParentIdEnabled_ToDo,
		[ZenneRixSettingsKey("RecUpd.Signature.Required")]
		ReceiveSignatureRequired = RecUpdSignatureRequired,
		[ZenneRixSettingsKey("RecUpd.Photo.Required")]
		ReceivePhotoRequired = RecUpdPhotoRequired,
		/// <summary>
		/// ScanHistoryEnabled equals ScanHistoryScreenEnabled (41) under the key
		/// "Asset.History.Enabled".
		/// </summary>
		[ZenneRixSettingsKey("Asset.History.Enabled")]
		ScanHistoryEnabled = ScanHistoryScreenEnabled,
		[ZenneRixSettingsKey("Sort.Required.ItemVar")]
		SortItemVar = SortItemVarRequired,
		[ZenneRixSettingsKey("Receive.Required.ItemVar")]
		ReceiveItemVar = ReceiveItemVarRequired,
		[ZenneRixSettingsKey("ToDo.Required.ItemVar")]
		TodoItemVar = ToDoItemVarRequired,
		/// <summary>
		/// The Default-suffixed forms point at the DefaultValue members 260, 261 and 264, not at
		/// the Required ones.
		/// </summary>
		[ZenneRixSettingsKey("Sort.DefaultValue.ItemVar")]
		SortItemVarDefault = SortItemVarDefaultValue,
		[ZenneRixSettingsKey("Receive.DefaultValue.ItemVar")]
		ReceiveItemVarDefault = ReceiveItemVarDefaultValue,
		[ZenneRixSettingsKey("ToDo.DefaultValue.ItemVar")]
		ToDoItemVarDefault = ToDoItemVarDefaultValue,
	}
}
