/*
 * Defines numeric codes for how conditions combine and compare, which field or setting a condition
 * reads, and which client event triggers it, for desktop and mobile clients. Values follow
 * declaration order unless set explicitly, and alias members reuse an earlier member's value.
 */
using System;
using Elvetix.Core.AdvancedRelationships;

namespace Elvetix.Core.AdvancedRelationships
{
	namespace ActionType.Conditions
	{
		public enum LogicalOperator {
			And,
			Or
		}

		/// <summary>
		/// Values run from None at 0 to IsEmpty at 11 in declaration order, so new members go at
		/// the end to keep stored numbers.
		/// </summary>
		public enum ConditionComparisonType {
			None,
			Equals,
			GreaterThan,
			GreatherThanOrEquals,
			LessThan,
			LessThanOrEquals,
			Contains,
			StartsWith,
			EndsWith,
			Like,
			RegEx,
			IsEmpty
		}
	}

	namespace Desktop.Conditions
	{
		public enum AdvRelConditionType
		{
			None,
			FieldValueChanged,
			KeyPress,
			FocusedField,
			ClientConfigValue,
			FieldValue,
			Event,

			// Other name of FocusedField.
			FieldHasFocus = FocusedField
		}

		/// <summary>
		/// None is an alias of Unknown, which is int.MaxValue, not 0; the zero default of this enum
		/// is AssetID. ItemVar1 to ItemVar20 are 1 to 20, and CurrentID to OwnerID are 100 to 107.
		/// </summary>
		public enum AdvRelSourceFields
		{
			Any = -1,
			AssetID = 0,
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
			ItemVar = 21,
			CurrentID = 100,
			ParentID,
			DestinationID,
			Status,
			ToDoLookup,
			Multiples,
			ExternalCarrier,
			OwnerID,
			[Obsolete]HVar1 = 201,
			[Obsolete]HVar2,
			[Obsolete]HVar3,
			[Obsolete]HVar4,
			[Obsolete]HVar5,
			[Obsolete]HVar6,
			[Obsolete]HVar7,
			[Obsolete]HVar8,
			[Obsolete]HVar9,
			[Obsolete]HVar10,
			HVar = 211,
			Unknown = int.MaxValue,

			// Other names of the members above, as the client parts spell them.
			None = Unknown,
			Asset = AssetID,
			AssetId = AssetID,
			Asset_ID = AssetID,
			Current_ID = CurrentID,
			InheritedAsset = CurrentID,
			Parent_ID = ParentID,
			ParentId = ParentID,
			Destination = DestinationID,
			AssetStatusId = Status,
			ClientSideLookupValue = ToDoLookup,
			MultipleQuantity = Multiples,
			CarrierId = ExternalCarrier,
			Owner_ID = OwnerID,
			ItemVariable = ItemVar,
			HistoryVariable = HVar,
			Complication = HVar
		}
	}

	namespace Mobile
	{
		/// <summary>
		/// Uses the same 0, 100 and 201 blocks as AdvRelSourceFields but packs them differently:
		/// OwnerID is 102 here but 107 there, and only HVar1 to HVar3 exist, at 201 to 203.
		/// </summary>
		public enum AdvRelsMobileSourceFields
		{
			Any = -1,
			AssetID = 0,
			ItemVar1,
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
			ItemVar20,
			CurrentID = 100,
			ParentID,
			OwnerID,
			Status,
			HVar1 = 201,
			HVar2,
			HVar3,
			Unknown = int.MaxValue
		}
	}

	namespace Desktop.Conditions
	{
		public enum ClientConfigComparisonType {
			/// <summary>
			/// EnumMember marks each member for data contract serialization, which writes the
			/// member name rather than its number.
			/// </summary>
			[System.Runtime.Serialization.EnumMember]
			None,
			[System.Runtime.Serialization.EnumMember]
			Equals,
			[System.Runtime.Serialization.EnumMember]
			NotEquals
		}

		public enum EventTriggerType {
			None,
			BeforeSubmitAssets,
			AfterSubmitAssets,
			AfterLogin,

			// Other names of the members above.
			BeforeSubmit = BeforeSubmitAssets,
			AfterSubmit = AfterSubmitAssets,
			EnteredIntra = AfterLogin
		}
	}
}
