/*
 * Declares the enumerations that name which client a rule targets, every action a rule can run,
 * the variable tokens substituted into text, and each kind of client or service. Most members
 * carry explicit numbers grouped into ranges by vendor or by where they run, and later aliases
 * reuse those numbers so that two names give one value. Token text and client display names are
 * held in Description attributes, and the client type enum is marked for data contract
 * serialization.
 */
using System;

namespace Elvetix.Core
{
	namespace AdvancedRelationships
	{
		/// <summary>
		/// Mobile is 0 and Desktop is 1 by position, so swapping or inserting members changes the
		/// numbers.
		/// </summary>
		public enum AdvRelType
		{
			Mobile,
			Desktop
		}

		/// <summary>
		/// The stored number identifies the action, so an existing value must never be renumbered.
		/// Implicit members follow the one before them: GetMobileField is 4, SubmitManifest is 7,
		/// and Return is 25. A new member must not reuse a number already taken by another region.
		/// </summary>
		public enum AdvRelsActionType
		{
			#region Shared (Mobile / Desktop)

			SetMobileField = 0,

			/// <summary>
			/// Values 1 and 2 are unused.
			/// </summary>
			SetIntraMobileSetting = 3,
			/// <summary>
			/// An alias with the same value 3, so asking the runtime for the name of value 3 may
			/// return either spelling; compare by value, not by name text.
			/// </summary>
			SetElvetixMobileSetting = SetIntraMobileSetting,

			/// <summary>
			/// Implicit counting continues from the alias just above, which is 3, so this gets 4;
			/// giving the alias a different number would move this member too.
			/// </summary>
			GetMobileField,

			/// <summary>
			/// The explicit 5 equals what counting would give, so it pins the value in case a
			/// member is added above.
			/// </summary>
			GetValuesFromDb = 5,

			AddItemToManifest = 6,

			SubmitManifest,

			/// <summary>
			/// GenerateRandomString is 8 and SubmitBackgroundAsset is 9 by counting from
			/// SubmitManifest.
			/// </summary>
			GenerateRandomString,

			SubmitBackgroundAsset,

			/// <summary>
			/// The explicit 10 continues the sequence without a gap after SubmitBackgroundAsset.
			/// </summary>
			MessageBox = 10,

			SetToDoFilter = 11,
			/// <summary>
			/// Counted from SetToDoFilter at 11: this is 12 and RegexParse is 13. The explicit 14
			/// below matches the count, so nothing collides.
			/// </summary>
			SetDesktopClientConfigSetting,
			RegexParse,
			SetDesktopField = 14,
			GetDesktopField,
			FocusDesktopField,
			SendKey,
			ToDoLookupQuery,
			ToDoItemMatch,
			SetGridFilter,
			ApplyAssetPhoto,
			SetGlobalVariable,
			ShowMobileScreen,
			PlayWindowsSystemSound,
			Return,
			#endregion

			#region TzLocker-specific Action Types
			/// <summary>
			/// 26 follows Return at 25, and TzLockerCount takes 27 by counting.
			/// </summary>
			TzLockerReservation = 26,
			TzLockerCount,
			/// <summary>
			/// Jumps to 200 because 100 to 102 belong to the mobile-only region.
			/// </summary>
			TzLockerGetReservations = 200,
			/// <summary>
			/// The explicit 201 equals the implicit value after 200.
			/// </summary>
			TzReserveCourierLocker = 201,
			#endregion

			#region PackageBeast-specific Action Types
			/// <summary>
			/// Starts at 28, after TzLockerCount (27). NeopostLockerReservation falls through to
			/// 31, just before 32.
			/// </summary>
			PbLockerAvailability = 28,
			/// <summary>
			/// PbLockerReservation is 29 and PbLockerAddEditUser is 30.
			/// </summary>
			PbLockerReservation,
			PbLockerAddEditUser,
			#endregion

			#region Neopost-specific Action Types
			/// <summary>
			/// Region markers do not reset counting, so this value follows PbLockerAddEditUser
			/// across the region boundary.
			/// </summary>
			NeopostLockerReservation,
			#endregion

			#region ParcelPending-specific Action Types
			/// <summary>
			/// C# accepts duplicate enum values without error, so a member added to the regions
			/// above that counted past 31 would silently become another name for 32. The three
			/// members below are 33, 34 and 35.
			/// </summary>
			ParcelPendingLockerReservation = 32,
			ParcelPendingCarrierRetailLockerGetCapacity,
			ParcelPendingCarrierRetailReserveLocker,
			ParcelPendingAnnounceLocker,
			#endregion

			#region MyPupLocker-specific Action Types
			/// <summary>
			/// Each vendor block takes its own explicit range: here 250 to 252.
			/// </summary>
			MyPupLockerCreateOrGetAccount = 250,
			MyPupLockerCreateLocalShipment = 251,
			MyPupLockerGetShipmentAccessConfig = 252,
			#endregion

			#region Blackboard-specific Action Types
			BlackboardVerifyCustomer = 260,
			#endregion

			#region VarioCube-specific Action Types
			VarioCubeGetLockerUse = 270,
			VarioCubeNewDelivery = 271,
			#endregion

			#region Exela-specific Action Types
			/// <summary>
			/// Exela takes 280 and 281, and Quadient continues directly at 282 and 283, so the two
			/// blocks share a range with no spare numbers between them.
			/// </summary>
			ExelaGetLockerAvailability = 280,
			ExelaAddLockerReservation = 281,
			#endregion

			#region Quadient-specific Action Types
			QuadientGetAvailableBoxes = 282,
			QuadientAnnounceLockerReservation = 283,
			#endregion

			#region Valrinex-specific Action Types
			/// <summary>
			/// The locker order for this vendor is 290, apart from the last-mile action at 700
			/// further down.
			/// </summary>
			ValriNexAddLockerOrder = 290,
			#endregion

			#region Coupa-specific Action Types
			CoupaGetPoData = 300,
			#endregion

			#region Package Concierge-specific Action Types
			/// <summary>
			/// 400, and PackageConciergeReserveLocker is 401 by counting.
			/// </summary>
			PackageConciergeGetLockerUse = 400,
			PackageConciergeReserveLocker,
			#endregion

			#region Mobile-only Action Types
			/// <summary>
			/// SetValuelist is 100, PerformManifestAction 101, FuzzyRecipientNameLookupAction 102.
			/// </summary>
			SetValuelist = 100,
			PerformManifestAction,
			FuzzyRecipientNameLookupAction,
			#endregion

			#region Custom Action Types

			/// <summary>
			/// Custom actions use high explicit values: 1000 here and 700 below, so their order in
			/// the file does not affect their numbers.
			/// </summary>
			Fenvivik_LoadPurchaseOrder = 1000,

			#region ValriNex Last Mile

			/// <summary>
			/// Declared after 1000 but numbered 700; its numbers, not its place, decide any
			/// ordering by value.
			/// </summary>
			ValriNexLastMileCreateOrder = 700,

			#endregion ValriNex Last Mile

			#endregion Custom Action Types,

			#region Server-side Action Types
			/// <summary>
			/// Carried out by the server (ProcessServerSideAdvRelAction); numbered from 500.
			/// </summary>
			CalculateVariable = 500,
			/// <summary>
			/// The check-digit actions fill 501 to 508 in a row, each written out explicitly.
			/// </summary>
			CheckDigitMod10Add04t09 = 501,
			CheckDigitMod10Add0t9 = 502,
			CheckDigitMod10Add1t9 = 503,
			CheckDigitMod10Add123 = 504,
			CheckDigitMod10Add4321 = 505,
			CheckDigitMod10Mult01 = 506,
			CheckDigitModGsi = 507,
			CheckDigitModMats = 508,
			/// <summary>
			/// Error is 509, placed inside the server-side range.
			/// </summary>
			Error = 509,
			LoadDestinationFromDb = 510,
			LoadUserFromDb = 511,
			LoadWorkstationFromDb = 512,
			ScheduledTaskLogging = 513,
			TranslateVariables = 514,
			RepackAsset = 515,
			ClassifyAsset = 516,
			SetCustomCarrierBc = 517,
			EmailDispatchNotification = 518,
			UpsertIssueAction = 519,
			IssueNotificationAction = 520,
			MdsNotificationPrinterAction = 521,
			MdsConfigValueLookupAction = 522,
			MdsCrossDockSplitAction = 523,
			MdsUnDoAction = 524,
			MdsAddItemVarAction = 525,
			MdsApplyOptionForWorkstation = 526,
			MdsAssetCustomerManifestProcessing = 527,
			MdsAssetScheduleAction = 528,
			MdsFuzzyRecipientNameLookupFromClientSideVariables = 529,
			MdsCustomerNameMatchFromShipToNameLookupAction = 530,
			CustomCrossDockStealthLookup = 531,
			CustomCrossDockMatchIDs = 532,
			CustomCrossDockFuzzyLookup = 533,
			/// <summary>
			/// 534 is the highest server-side value, so 535 is the next free number in this range.
			/// </summary>
			MDS_ActiveAssetCustomerManifestProcessing = 534,
			#endregion

			#region Other names of the members above, as the client parts spell them
			/// <summary>
			/// Each alias below names an existing value, for example GetClientSideField is 15; no
			/// new numbers are created here.
			/// </summary>
			GetClientSideField = GetDesktopField,
			SetClientSideField = SetDesktopField,
			FocusClientSideField = FocusDesktopField,
			AddIntraAssets = AddItemToManifest,
			SubmitAssets = SubmitManifest,
			GetDbValue = GetValuesFromDb,
			MessageBoxAction = MessageBox,
			ParseRegularExpressionAction = RegexParse,
			PlaySoundAction = PlayWindowsSystemSound,
			SendKeysAction = SendKey,
			SetDesktopClientConfig = SetDesktopClientConfigSetting,
			SetGlobal_Variable = SetGlobalVariable,
			SetGridColumnFilterAction = SetGridFilter,
			/// <summary>
			/// Differs from SetValuelist only in letter case, and both are 100, so parsing either
			/// spelling gives the same value.
			/// </summary>
			SetValueListAction = SetValuelist,
			ToDoLookupQueryAction = ToDoLookupQuery,
			/// <summary>
			/// This Mds-prefixed name is 102, in the mobile-only range, not among the 5xx
			/// server-side Mds actions.
			/// </summary>
			MdsFuzzyRecipientNameLookupAction = FuzzyRecipientNameLookupAction
			#endregion
		}

		/// <summary>
		/// The Description text is the token that gets substituted. Members marked IsIntraVar carry
		/// a {0} placeholder that is filled with a slot number, for example "var.HVarName{0}" with
		/// 3 gives "var.HVarName3". The numbered members that follow are obsolete fixed forms of
		/// the same tokens.
		/// </summary>
		public enum GlobalTokens
		{
			/// <summary>
			/// Members here have no explicit values, so ProfileID is 0 and the order of the listing
			/// fixes every number.
			/// </summary>
			[System.ComponentModel.Description("var.ProfileID")]
			ProfileID,
			/// <summary>
			/// The member is named InterUsername but its token is "var.IntraUsername". Match on the
			/// Description, not on the name.
			/// </summary>
			[System.ComponentModel.Description("var.IntraUsername")]
			InterUsername,
			/// <summary>
			/// The {0} in the Description suits composite formatting such as string.Format with the
			/// slot number.
			/// </summary>
			[System.ComponentModel.Description("var.HVarName{0}")]
			[IsIntraVar(true)]
			HVarName,
			[System.ComponentModel.Description("var.ItemVarName{0}")]
			[IsIntraVar(true)]
			ItemVarName,
			[System.ComponentModel.Description("var.ClientName")]
			ClientName,
			[System.ComponentModel.Description("var.ScreenName")]
			ScreenName,
			/// <summary>
			/// By counting, HVarName1 to HVarName10 are 6 to 15 and ItemVarName1 to ItemVarName20
			/// are 16 to 35.
			/// </summary>
			[Obsolete, System.ComponentModel.Description("var.HVarName1")]
			HVarName1,
			[Obsolete, System.ComponentModel.Description("var.HVarName2")]
			HVarName2,
			[Obsolete, System.ComponentModel.Description("var.HVarName3")]
			HVarName3,
			[Obsolete, System.ComponentModel.Description("var.HVarName4")]
			HVarName4,
			[Obsolete, System.ComponentModel.Description("var.HVarName5")]
			HVarName5,
			[Obsolete, System.ComponentModel.Description("var.HVarName6")]
			HVarName6,
			[Obsolete, System.ComponentModel.Description("var.HVarName7")]
			HVarName7,
			[Obsolete, System.ComponentModel.Description("var.HVarName8")]
			HVarName8,
			[Obsolete, System.ComponentModel.Description("var.HVarName9")]
			HVarName9,
			[Obsolete, System.ComponentModel.Description("var.HVarName10")]
			HVarName10,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName1")]
			ItemVarName1,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName2")]
			ItemVarName2,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName3")]
			ItemVarName3,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName4")]
			ItemVarName4,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName5")]
			ItemVarName5,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName6")]
			ItemVarName6,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName7")]
			ItemVarName7,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName8")]
			ItemVarName8,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName9")]
			ItemVarName9,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName10")]
			ItemVarName10,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName11")]
			ItemVarName11,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName12")]
			ItemVarName12,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName13")]
			ItemVarName13,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName14")]
			ItemVarName14,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName15")]
			ItemVarName15,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName16")]
			ItemVarName16,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName17")]
			ItemVarName17,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName18")]
			ItemVarName18,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName19")]
			ItemVarName19,
			[Obsolete, System.ComponentModel.Description("var.ItemVarName20")]
			ItemVarName20
		}
	}

	// ********** General **********
	[System.Runtime.Serialization.DataContract]
	public enum ZenneRixClientType
	{
		/// <summary>
		/// Unspecified takes -1 so that Desktop can start the real client types at 0.
		/// </summary>
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Unspecified")]
		Unspecified = -1,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Desktop Client")]
		Desktop = 0,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Windows Mobile Client")]
		Mobile = 1,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Desktop Management Console")]
		ManagementConsole = 2,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Web Client")]
		Web = 3,
		/// <summary>
		/// Kiosk is 4 and KioskPrintAgent 5 by counting from Web at 3; the explicit 6 on
		/// Mobile_Android matches that count.
		/// </summary>
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Kiosk Client")]
		Kiosk,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Kiosk Print Agent")]
		KioskPrintAgent,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Android Mobile Client")]
		Mobile_Android = 6,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("iOS Mobile Client")]
		Mobile_iOS = 7,
		/// <summary>
		/// Services and agents take the range from 100 up, apart from the interactive clients below
		/// 100.
		/// </summary>
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Intra Desktop Service")]
		IntraDesktopService = 100,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Windows Mobile Sync Service")]
		MobileSyncService = 101,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Agent Service")]
		AgentService = 102,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Android Sync Service")]
		AndroidSyncService = 103,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Email Agent")]
		EmailAgent = 104,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("BRIVOBEX Host")]
		BRIVOBEXHost = 105,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Server")]
		Server = 106,
		[System.Runtime.Serialization.EnumMember]
		[System.ComponentModel.Description("Elvetix System")]
		ElvetixSystem = 107,
		/// <summary>
		/// This member has no EnumMember or Description, unlike every other member here.
		/// </summary>
		TrackMy_Web = 200,

		// Other names of the members above, as the client parts spell them.
		[System.ComponentModel.Description("Unspecified")]
		Undefined = Unspecified,
		/// <summary>
		/// The aliases carry the same Description as Desktop, so the display text stays "Desktop
		/// Client" whichever name is looked up for value 0.
		/// </summary>
		[System.ComponentModel.Description("Desktop Client")]
		Speed = Desktop,
		[System.ComponentModel.Description("Desktop Client")]
		SpeedConsole = Desktop,
		[System.ComponentModel.Description("Desktop Client")]
		DesktopClient = Desktop
	}
}
