/*
 * Defines numeric codes for actions, asset fields, grid filters, triggers and screen contexts, in
 * shared, desktop and mobile namespaces. Each enum gets its values either explicitly or from
 * declaration order. Many enums add alias members that share an earlier member's value: both
 * spellings parse to the same number, but ToString on that number may return either name. Desktop
 * and mobile enums with similar names number their members differently, so casting a value from
 * one enum to another changes its meaning.
 */
using System;
using System.Linq;

namespace Elvetix.Core.AdvancedRelationships
{
	namespace ActionType
	{
		public static class AdvRelActionGroups
		{
			public const string Default = "Actions";
		}

		/// <summary>
		/// Values follow declaration order: AssetID is 0, HVar is 8, ItemVar1 to ItemVar20 are 9 to
		/// 28 and HVar1 to HVar10 are 29 to 38. Inserting a member anywhere above therefore
		/// renumbers every later member, obsolete ones included.
		/// </summary>
		public enum AssetFields {
			AssetID,
			Status,
			ParentID,
			CurrentID,
			DestinationID,
			OwnerID,
			ExtCarrier,
			ItemVar,
			HVar,
			[Obsolete]ItemVar1,
			[Obsolete]ItemVar2,
			[Obsolete]ItemVar3,
			[Obsolete]ItemVar4,
			[Obsolete]ItemVar5,
			[Obsolete]ItemVar6,
			[Obsolete]ItemVar7,
			[Obsolete]ItemVar8,
			[Obsolete]ItemVar9,
			[Obsolete]ItemVar10,
			[Obsolete]ItemVar11,
			[Obsolete]ItemVar12,
			[Obsolete]ItemVar13,
			[Obsolete]ItemVar14,
			[Obsolete]ItemVar15,
			[Obsolete]ItemVar16,
			[Obsolete]ItemVar17,
			[Obsolete]ItemVar18,
			[Obsolete]ItemVar19,
			[Obsolete]ItemVar20,
			[Obsolete]HVar1,
			[Obsolete]HVar2,
			[Obsolete]HVar3,
			[Obsolete]HVar4,
			[Obsolete]HVar5,
			[Obsolete]HVar6,
			[Obsolete]HVar7,
			[Obsolete]HVar8,
			[Obsolete]HVar9,
			[Obsolete]HVar10,

			// Other names of the members above.
			CurrentAssetId = CurrentID,
			DestinationId = DestinationID,
			OwnerId = OwnerID,
			ItemVariable = ItemVar,
			HistoryVariable = HVar
		}

		/// <summary>
		/// None is 0, so an unset field reads as None; Selected is 1 and All is 2.
		/// </summary>
		public enum ValueAssignmentOptions
		{
			None,
			Selected,
			All,

			// Other names of the members above: the asset itself, or all assets of the source.
			Asset = Selected,
			AssetsOfSourceAsset = All
		}

		/// <summary>
		/// Flags combine by bitwise OR, so both decoders together give 3. HasFlag(None) is true for
		/// any value because None is 0.
		/// </summary>
		[Flags]
		public enum BarcodeDecodeOptions
		{
			None = 0,
			Carriers = 1 << 0,
			Purolator = 1 << 1
		}

		public enum SystemSound
		{
			None = 0,
			Asterisk = 1,
			Beep = 2,
			Exclamation = 3,
			Hand = 4,
			Question = 5
		}

		/// <summary>
		/// Values 0 to 15 are each used once but declared out of order, so sorting by value puts
		/// Equals, NotEquals and the numeric comparisons before the wildcard ones. Default is -1
		/// and is not the zero default of the enum, which is Equals.
		/// </summary>
		public enum GridFilterType
		{
			Default = -1,

			// Constant wildcards
			Contains = 14,
			StartsWith = 10,
			Like = 6,
			Match = 7,
			EndsWith = 12,

			DoesNotContain = 15,
			DoesNotEndWith = 13,
			DoesNotMatch = 9,
			DoesNotStartWith = 11,

			// Precise
			Equals = 0,

			// Numerical
			GreaterThan = 4,
			GreaterThanOrEqualTo = 5,

			LessThan = 2,
			LessThanOrEqualTo = 3,

			NotEquals = 1,
			NotLike = 8,
		}

		/// <summary>
		/// RecipVar1 to RecipVar10 take 1 to 10, so the column number equals the variable's index;
		/// FullName is a second name for 11.
		/// </summary>
		public enum GridFilterColumn
		{
			None = 0,
			Recipient_RecipVar1 = 1,
			Recipient_RecipVar2 = 2,
			Recipient_RecipVar3 = 3,
			Recipient_RecipVar4 = 4,
			Recipient_RecipVar5 = 5,
			Recipient_RecipVar6 = 6,
			Recipient_RecipVar7 = 7,
			Recipient_RecipVar8 = 8,
			Recipient_RecipVar9 = 9,
			Recipient_RecipVar10 = 10,
			Recipient_Fullname = 11,
			Recipient_RecipType = 12,
			/// <summary>A column named at run time.</summary>
			Dynamic = 13,
			FullName = Recipient_Fullname
		}
	}

	namespace Desktop
	{
		// Represents certain global things about the active desktop
		[Flags]
		public enum AdvRelsDesktopScreenContexts
		{
			// If no options are selected, this Adv Rel will apply at all times
			Any = 0,
			/// <summary>
			/// ManifestScreens is 7, all three screen bits, so a test such as (contexts &amp; Sort)
			/// != 0 holds for it; Any is 0 and passes no bit test.
			/// </summary>
			ReceiveUpdate = 1,
			Sort = 2,
			ToDo = 4,
			ManifestScreens = ReceiveUpdate | Sort | ToDo,
			// The client's other names of the screens (as in DesktopClientProcessType).
			GenBoxing = Sort,
			Processing = ReceiveUpdate,
		}

		// Icon Names and other settings for the Admin interface depend on these from zero
		public enum AdvRelsDesktopSetField_ID
		{
			/// <summary>
			/// Unnumbered members follow their predecessor: HVar1 to HVar10 are 5 to 14, ItemVar1
			/// to ItemVar20 are 15 to 34, the numbered RecipFilter_RecipVar members are 81 to 90,
			/// and OwnerID and Multiples are 111 and 112. DestinationID is 1 here but 4 in
			/// AssetFields.
			/// </summary>
			AssetID = 0,
			DestinationID,
			ParentID,
			ExtCarrier,
			Status,
			[Obsolete]HVar1,
			[Obsolete]HVar2,
			[Obsolete]HVar3,
			[Obsolete]HVar4,
			[Obsolete]HVar5,
			[Obsolete]HVar6,
			[Obsolete]HVar7,
			[Obsolete]HVar8,
			[Obsolete]HVar9,
			[Obsolete]HVar10,
			[Obsolete]ItemVar1,
			[Obsolete]ItemVar2,
			[Obsolete]ItemVar3,
			[Obsolete]ItemVar4,
			[Obsolete]ItemVar5,
			[Obsolete]ItemVar6,
			[Obsolete]ItemVar7,
			[Obsolete]ItemVar8,
			[Obsolete]ItemVar9,
			[Obsolete]ItemVar10,
			[Obsolete]ItemVar11,
			[Obsolete]ItemVar12,
			[Obsolete]ItemVar13,
			[Obsolete]ItemVar14,
			[Obsolete]ItemVar15,
			[Obsolete]ItemVar16,
			[Obsolete]ItemVar17,
			[Obsolete]ItemVar18,
			[Obsolete]ItemVar19,
			[Obsolete]ItemVar20,
			ToDoLookup = 40,
			Photo = 50,
			RecipFilter_Fullname = 80,
			[Obsolete]RecipFilter_RecipVar1,
			[Obsolete]RecipFilter_RecipVar2,
			[Obsolete]RecipFilter_RecipVar3,
			[Obsolete]RecipFilter_RecipVar4,
			[Obsolete]RecipFilter_RecipVar5,
			[Obsolete]RecipFilter_RecipVar6,
			[Obsolete]RecipFilter_RecipVar7,
			[Obsolete]RecipFilter_RecipVar8,
			[Obsolete]RecipFilter_RecipVar9,
			[Obsolete]RecipFilter_RecipVar10,
			RecipFilter_RecipType = 100,
			RecipFilter_EmailAddress,
			CurrentID = 110,
			OwnerID,
			Multiples,
			HVar = 120,
			ItemVar,
			RecipFilter_RecipVar,
			ItemVar_LockState,
			RecipFilter_SpeedCode = 130,

			// Other names of the members above, as the client parts spell them.
			AssetId = AssetID,
			CurrentId = CurrentID,
			ParentId = ParentID,
			OwnerId = OwnerID,
			Destination = DestinationID,
			CustomCarrier = ExtCarrier,
			ToDosLookupValue = ToDoLookup,
			HistoryVariable = HVar,
			ItemVariable = ItemVar,
			ItemVariableIsLocked = ItemVar_LockState,
			RecipName = RecipFilter_Fullname,
			RecipEmail = RecipFilter_EmailAddress,
			RecipVar = RecipFilter_RecipVar,
			RecipSpeedCode = RecipFilter_SpeedCode
		}

		/// <summary>
		/// FieldValue is 3 and Event is 4 here, but 5 and 6 in AdvRelConditionType, so the two
		/// enums cannot be swapped by a cast.
		/// </summary>
		public enum AdvRelTriggerType
		{
			None,
			FieldValueChanged,
			KeyPressed,
			FieldValue,
			Event,

			// Other names of the members above.
			FormVariable = FieldValueChanged,
			KeyPress = KeyPressed,
			IntraEvent = Event
		}

		/// <summary>
		/// Values fall in blocks: asset fields 1 to 9, scale and active-asset values 20 to 30,
		/// HVar1 to HVar10 at 100 to 109, ItemVar1 to ItemVar20 at 200 to 219, then 300, then 400
		/// and 401, and the desktop-state values 500 to 509.
		/// </summary>
		public enum AdvRelsDesktopGetField_ID
		{
			None = 0,
			AssetID = 1,
			DestinationID,
			DestinationName,
			ParentID,
			ExtCarrier,
			Status,
			ToDoLookup,
			CurrentID,
			Multiples,
			ScaleWeight = 20,
			ScaleWeightWithUnits,
			HVar,
			ItemVar,
			ActiveAsset_Status,
			ActiveAsset_ExtCarrier,
			ManifestCount,
			OwnerID,
			OwnerName,
			ItemVar_LockState,
			CustomCarrier_LockState,
			[Obsolete]HVar1 = 100,
			[Obsolete]HVar2,
			[Obsolete]HVar3,
			[Obsolete]HVar4,
			[Obsolete]HVar5,
			[Obsolete]HVar6,
			[Obsolete]HVar7,
			[Obsolete]HVar8,
			[Obsolete]HVar9,
			[Obsolete]HVar10,
			[Obsolete]ItemVar1 = 200,
			[Obsolete]ItemVar2,
			[Obsolete]ItemVar3,
			[Obsolete]ItemVar4,
			[Obsolete]ItemVar5,
			[Obsolete]ItemVar6,
			[Obsolete]ItemVar7,
			[Obsolete]ItemVar8,
			[Obsolete]ItemVar9,
			[Obsolete]ItemVar10,
			[Obsolete]ItemVar11,
			[Obsolete]ItemVar12,
			[Obsolete]ItemVar13,
			[Obsolete]ItemVar14,
			[Obsolete]ItemVar15,
			[Obsolete]ItemVar16,
			[Obsolete]ItemVar17,
			[Obsolete]ItemVar18,
			[Obsolete]ItemVar19,
			[Obsolete]ItemVar20,
			ActiveAsset_AssetId = 400,
			ActiveAsset_OriginalAssetId,
			
			PurchaseOrder_Comment = 300,

			// Values the desktop reads from its own state rather than from a field.
			StaticText = 500,
			ReturnValue,
			CurrentDateTime,
			IntraUserId,
			IntraUserName,
			IntraSettingValue,
			SystemGlobalValue,
			UserGlobalValue,
			IntraErrorId,
			IntraErrorDescription,

			// Other names of the members above, as the client parts spell them.
			AssetId = AssetID,
			CurrentId = CurrentID,
			ParentId = ParentID,
			Destination = DestinationID,
			CustomCarrier = ExtCarrier,
			IsCustomCarrierLocked = CustomCarrier_LockState,
			PendingTransactionLookupValue = ToDoLookup,
			ScaleGrossWeight = ScaleWeight,
			ScaleGrossWeightWithUnits = ScaleWeightWithUnits,
			HistoryVariable = HVar,
			ItemVariable = ItemVar,
			ItemVariableIsLocked = ItemVar_LockState,
			ActiveAssetStatus = ActiveAsset_Status,
			ActiveAssetExternalCarrier = ActiveAsset_ExtCarrier,
			ActiveAssetID = ActiveAsset_AssetId,
			ActiveAssetOriginalAssetID = ActiveAsset_OriginalAssetId,
			AssetCount = ManifestCount,
			PurchaseOrderComments = PurchaseOrder_Comment
		}
	}

	namespace Mobile
	{
		/// <summary>
		/// The nonzero values are powers of two, but without a Flags attribute a combined value
		/// such as 3 formats as the number rather than as member names.
		/// </summary>
		public enum ReaderSourceType
		{
			Any = 0,
			BarcodeReader = 1,
			MagStripeReader = 2,
			EnterKey = 4
		}

		// Represents certain global things about the active client
		[Flags]
		public enum AdvRelsMobileScreenContexts
		{
			// If no options are selected, this Adv Rel will apply at all times
			Any = 0,
			ReceiveUpdate = 1,
			Sort = 2,
			Delivery = 4,
			ToDo = 8,
			ManifestScreens = ReceiveUpdate | Sort | Delivery,
			Signature = 16,
			ItemVars = 32,
			Main = 128
		}

		/// <summary>
		/// HVar1 to HVar10 are 100 to 109 and ItemVar1 to ItemVar20 are 200 to 219, one below the
		/// matching members of AdvRelsMobileSetField.
		/// </summary>
		public enum AdvRelsMobileGetField
		{
			None = 0,
			AssetID = 1,
			OwnerID,
			OwnerName,
			ParentID,
			ExtCarrier,
			Status,
			DestinationID,
			DestinationName,
			CurrentID,
			CurrentName,
			HVar1 = 100,
			HVar2,
			HVar3,
			HVar4,
			HVar5,
			HVar6,
			HVar7,
			HVar8,
			HVar9,
			HVar10,
			ItemVar1 = 200,
			ItemVar2,
			ItemVar3,
			ItemVar4,
			ItemVar5,
			ItemVar6,
			ItemVar7,
			ItemVar8,
			ItemVar9,
			ItemVar10,
			ItemVar11,
			ItemVar12,
			ItemVar13,
			ItemVar14,
			ItemVar15,
			ItemVar16,
			ItemVar17,
			ItemVar18,
			ItemVar19,
			ItemVar20
		}

		/// <summary>
		/// Values come from declaration order, Signature 0 to Sync 5, so reordering renumbers
		/// stored values. The Description texts can be read by reflection on each member's field.
		/// </summary>
		public enum AdvRelsNavigableScreens
		{
			[System.ComponentModel.Description("Opens the Signature screen when on one of the primary screens")]
			Signature,
			ReceiveUpdate,
			Sort,
			ToDoList,
			[System.ComponentModel.Description("Opens the 'Edit ItemVars' screen whe on one of the primary screens")]
			EditItemVars,
			Sync
		}

		/// <summary>
		/// Values are explicit, and the HVar and ItemVar members start at 101 and 201, so HVar1 is
		/// 101 here but 100 in AdvRelsMobileGetField.
		/// </summary>
		public enum AdvRelsMobileSetField
		{
			None = 0,
			AssetID = 1,
			CurrentID = 2,
			DestinationID = 3,
			Location = 4,
			ParentID = 5,
			LocationName = 6,
			ExtCarrier = 7,
			Status = 8,
			HVar1 = 101,
			HVar2 = 102,
			HVar3 = 103,
			HVar4 = 104,
			HVar5 = 105,
			HVar6 = 106,
			HVar7 = 107,
			HVar8 = 108,
			HVar9 = 109,
			HVar10 = 110,
			ItemVar1 = 201,
			ItemVar2 = 202,
			ItemVar3 = 203,
			ItemVar4 = 204,
			ItemVar5 = 205,
			ItemVar6 = 206,
			ItemVar7 = 207,
			ItemVar8 = 208,
			ItemVar9 = 209,
			ItemVar10 = 210,
			ItemVar11 = 211,
			ItemVar12 = 212,
			ItemVar13 = 213,
			ItemVar14 = 214,
			ItemVar15 = 215,
			ItemVar16 = 216,
			ItemVar17 = 217,
			ItemVar18 = 218,
			ItemVar19 = 219,
			ItemVar20 = 220
		}
	}
}
