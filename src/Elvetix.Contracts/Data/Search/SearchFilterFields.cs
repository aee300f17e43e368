/*
 * Defines the numbered vocabulary of asset searches: the fields a criterion may filter on, the
 * columns a result may return, and the kind of search, record scope, criterion joiner and
 * date-span unit. Only members marked EnumMember belong to the data contract; the unmarked members
 * are aliases that reuse those values under screen or column names. Filter and output fields are
 * numbered independently, so the same name often has different values in the two enums, and a cast
 * between them by number does not keep the meaning.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Search
{
    /// <summary>
    /// No member is 0, so a default SearchFilterFields value matches no name. Explicit values at 1,
    /// 19, 100, 110, 120, 126 to 139, 140 and 150 anchor the runs, and each implicit member counts
    /// up from the one before it.
    /// </summary>
    [DataContract]
	public enum SearchFilterFields
	{
		[EnumMember]
		AssetId = 1,

		[EnumMember]
		OwnerName,

		[EnumMember]
		Status,

		[EnumMember]
		CurrentDate,

		[EnumMember]
		ExternalCarrier,

		[EnumMember]
		CurrentLocation,

		[EnumMember]
		CurrentInternalCarrier,

		[EnumMember]
		CurrentClientType,

		[EnumMember]
		CurrentClientName,

		[EnumMember]
		ParentId,

		[EnumMember]
		DestinationId,

		[EnumMember]
		DestinationName,

		[EnumMember]
		OwnerId,

		[EnumMember]
		CurrentId,

		/// <summary>
		/// EmailAddress is pinned at 19, leaving 15 to 18 unused, and the variables that follow
		/// count on from it, so ItemVar1 is 20.
		/// </summary>
		[EnumMember]
        EmailAddress = 19,

        /// <summary>
        /// The forty obsolete variables run without gaps: ItemVar1 to ItemVar20 are 20 to 39,
        /// OwnerRecipVar1 to OwnerRecipVar10 are 40 to 49, and HistVar1 to HistVar10 are 50 to 59.
        /// Adding or removing one here shifts every later value up to HistVar10.
        /// </summary>
        [EnumMember][Obsolete]
		ItemVar1,

		[EnumMember]
        [Obsolete]
        ItemVar2,

		[EnumMember]
        [Obsolete]
        ItemVar3,

		[EnumMember]
        [Obsolete]
        ItemVar4,
		
		[EnumMember]
        [Obsolete]
        ItemVar5,
		
		[EnumMember]
        [Obsolete]
        ItemVar6,
		
		[EnumMember]
        [Obsolete]
        ItemVar7,
		
		[EnumMember]
        [Obsolete]
        ItemVar8,
		
		[EnumMember]
        [Obsolete]
        ItemVar9,
		
		[EnumMember]
        [Obsolete]
        ItemVar10,
		
		[EnumMember]
        [Obsolete]
        ItemVar11,
       
		[EnumMember]
        [Obsolete]
        ItemVar12,
		
		[EnumMember]
        [Obsolete]
        ItemVar13,
		
		[EnumMember]
        [Obsolete]
        ItemVar14,
		
		[EnumMember]
        [Obsolete]
        ItemVar15,
		
		[EnumMember]
        [Obsolete]
        ItemVar16,
		
		[EnumMember]
        [Obsolete]
        ItemVar17,
		
		[EnumMember]
        [Obsolete]
        ItemVar18,
		
		[EnumMember]
        [Obsolete]
        ItemVar19,
		
		[EnumMember]
        [Obsolete]
        ItemVar20,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar1,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar2,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar3,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar4,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar5,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar6,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar7,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar8,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar9,
		
		[EnumMember]
        [Obsolete]
        OwnerRecipVar10,
		
		[EnumMember]
        [Obsolete]
        HistVar1,
		
		[EnumMember]
        [Obsolete]
        HistVar2,
		
		[EnumMember]
        [Obsolete]
        HistVar3,
		
		[EnumMember]
        [Obsolete]
        HistVar4,
		
		[EnumMember]
        [Obsolete]
        HistVar5,
		
		[EnumMember]
        [Obsolete]
        HistVar6,
		
		[EnumMember]
        [Obsolete]
        HistVar7,
		
		[EnumMember]
        [Obsolete]
        HistVar8,
		
		[EnumMember]
        [Obsolete]
        HistVar9,
        
        [EnumMember]
        [Obsolete]
		HistVar10,

		/// <summary>
		/// The date-span units take 100 to 104 and list seconds to weeks in the same order as
		/// TimeSpanDatePart, so each is that enum's value plus 99; for example, DateSpanDays is 103
		/// and Days is 4.
		/// </summary>
		[EnumMember]
		DateSpanSeconds = 100,

		[EnumMember]
		DateSpanMinutes,

		[EnumMember]
		DateSpanHours,

		[EnumMember]
		DateSpanDays,

		[EnumMember]
		DateSpanWeeks,

		[EnumMember]
		AssetHistoryID = 110,

		/// <summary>
		/// The grouped fields start at 120: ItemVar is 120, HistVar 121, OwnerRecipVar 122,
		/// DestinationRecipVar 123, RecipientType 124 and ManifestID 125. The explicit run below
		/// starts at 126, the next free value.
		/// </summary>
		[EnumMember]
		ItemVar = 120,

		[EnumMember]
		HistVar,

		[EnumMember]
		OwnerRecipVar,

		[EnumMember]
		DestinationRecipVar,

		[EnumMember]
		RecipientType,

		[EnumMember]
		ManifestID,

		/// <summary>
		/// StatusCategory takes 140, the first value free after the explicit run 126 to 139 below,
		/// so it stays apart from OwnerEmailAddress at 130.
		/// </summary>
		[EnumMember]
		StatusCategory = 140,

		/// <summary>
		/// FirstScanDate to CurrentLocationName carry explicit values from 126 to 139. An implicit
		/// member here would follow StatusCategory and take 141 instead.
		/// </summary>
		[EnumMember]
		FirstScanDate = 126,

		[EnumMember]
		ProfileId = 127,

		[EnumMember]
		CurrentLocationEmailAddress = 128,

		[EnumMember]
		DestinationEmailAddress = 129,

		[EnumMember]
		OwnerEmailAddress = 130,

		[EnumMember]
		CurrentLocationRecipVar = 131,

		[EnumMember]
		CurrentLocationId = 132,

		[EnumMember]
		CurrentLocationFirstName = 133,

		[EnumMember]
		DestinationFirstName = 134,

		[EnumMember]
		OwnerFirstName = 135,

		[EnumMember]
		CurrentLocationLastName = 136,

		[EnumMember]
		DestinationLastName = 137,

		[EnumMember]
		OwnerLastName = 138,

		[EnumMember]
		CurrentLocationName = 139,

		// special for QuickSearch
		// when this is used as a criteria field then multiple variable search 
		// criteria is generated or the asset search query - see buildWhereClause()
		[EnumMember]
		QuickSearchItemVars = 150,
		// Bounds of the variable ranges that SearchFilterField folds into ItemVar, HistVar and OwnerRecipVar.
		FIRST_ITEM_VAR_FIELD = ItemVar1,
		LAST_ITEM_VAR_FIELD = ItemVar20,
		FIRST_HIST_VAR_FIELD = HistVar1,
		LAST_HIST_VAR_FIELD = HistVar10,
		/// <summary>
		/// The asset-variable bounds point at the OwnerRecipVar run, 40 to 49, which lies between
		/// the item range 20 to 39 and the history range 50 to 59. Every bound names a real member,
		/// so each range includes both ends.
		/// </summary>
		FIRST_ASSET_VAR_FIELD = OwnerRecipVar1,
		LAST_ASSET_VAR_FIELD = OwnerRecipVar10,
		// Names the search screens use.
		ItemId = AssetId,
		/// <summary>
		/// TrackingNumber and ItemId both resolve to AssetId, 1, so once stored as a value, a
		/// filter built from either cannot be told apart from one on AssetId.
		/// </summary>
		TrackingNumber = AssetId,
		StatusName = Status,
		DateCreated = FirstScanDate,
		ScanDate = CurrentDate,
		DateSpan = DateSpanSeconds,
		CarrierName = ExternalCarrier,
		Username = CurrentInternalCarrier,
		ClientType = CurrentClientType,
		ClientName = CurrentClientName,
		/// <summary>
		/// CurrentOwnerId resolves to CurrentId, 14, while CurrentOwnerName resolves to
		/// CurrentLocationName, 139, not to a member in the 1 to 14 run.
		/// </summary>
		CurrentOwnerId = CurrentId,
		CurrentOwnerName = CurrentLocationName,
		OwnerVar = OwnerRecipVar,
		DestinationVar = DestinationRecipVar,
		HistoryVar = HistVar,
		ManifestMasterUid = ManifestID,
	}

    /// <summary>
    /// Output columns are numbered from None at 0 and differ from the filter numbering at 2 to 4.
    /// Here Status is 2, CurrentDate 3 and OwnerName 4, whereas SearchFilterFields gives OwnerName
    /// 2, Status 3 and CurrentDate 4. From 5 to 14, both enums give the same names.
    /// </summary>
    [DataContract]
	public enum SearchOutputFields
	{
		[EnumMember]
		None = 0,

		[EnumMember]
		AssetId = 1,

		[EnumMember]
		Status = 2,

		[EnumMember]
		CurrentDate = 3,

		[EnumMember]
		OwnerName = 4,

		[EnumMember]
		ExternalCarrier = 5,

		[EnumMember]
		CurrentLocation = 6,

		[EnumMember]
		CurrentInternalCarrier = 7,

		[EnumMember]
		CurrentClientType = 8,

		[EnumMember]
		CurrentClientName = 9,

		[EnumMember]
		ParentId = 10,

		[EnumMember]
		DestinationId = 11,

		[EnumMember]
		DestinationName = 12,

		[EnumMember]
		OwnerId = 13,

		[EnumMember]
		CurrentId = 14,

		[EnumMember]
		OwnerEmailAddress = 19,	

		/// <summary>
		/// ItemVar1 is pinned at 20, so the run from 20 to 59 lines up with the filter enum's
		/// variable values, although the middle ten are named RecipVar here and OwnerRecipVar
		/// there.
		/// </summary>
		[EnumMember][Obsolete]
		ItemVar1 = 20,

		[EnumMember][Obsolete]
		ItemVar2,

		[EnumMember][Obsolete]
		ItemVar3,

		[EnumMember][Obsolete]
		ItemVar4,
		
		[EnumMember][Obsolete]
		ItemVar5,
		
		[EnumMember][Obsolete]
		ItemVar6,
		
		[EnumMember][Obsolete]
		ItemVar7,
		
		[EnumMember][Obsolete]
		ItemVar8,
		
		[EnumMember][Obsolete]
		ItemVar9,
		
		[EnumMember][Obsolete]
		ItemVar10,
		
		[EnumMember][Obsolete]
		ItemVar11,
       
		[EnumMember][Obsolete]
		ItemVar12,
		
		[EnumMember][Obsolete]
		ItemVar13,
		
		[EnumMember][Obsolete]
		ItemVar14,
		
		[EnumMember][Obsolete]
		ItemVar15,
		
		[EnumMember][Obsolete]
		ItemVar16,
		
		[EnumMember][Obsolete]
		ItemVar17,
		
		[EnumMember][Obsolete]
		ItemVar18,
		
		[EnumMember][Obsolete]
		ItemVar19,
		
		[EnumMember][Obsolete]
		ItemVar20,
		
		[EnumMember][Obsolete]
		RecipVar1,
		
		[EnumMember][Obsolete]
		RecipVar2,
		
		[EnumMember][Obsolete]
		RecipVar3,
		
		[EnumMember][Obsolete]
		RecipVar4,
		
		[EnumMember][Obsolete]
		RecipVar5,
		
		[EnumMember][Obsolete]
		RecipVar6,
		
		[EnumMember][Obsolete]
		RecipVar7,
		
		[EnumMember][Obsolete]
		RecipVar8,
		
		[EnumMember][Obsolete]
		RecipVar9,
		
		[EnumMember][Obsolete]
		RecipVar10,
		
		[EnumMember][Obsolete]
		HistVar1,
		
		[EnumMember][Obsolete]
		HistVar2,
		
		[EnumMember][Obsolete]
		HistVar3,
		
		[EnumMember][Obsolete]
		HistVar4,
		
		[EnumMember][Obsolete]
		HistVar5,
		
		[EnumMember][Obsolete]
		HistVar6,
		
		[EnumMember][Obsolete]
		HistVar7,
		
		[EnumMember][Obsolete]
		HistVar8,
		
		[EnumMember][Obsolete]
		HistVar9,

		[EnumMember][Obsolete]
		HistVar10,

		/// <summary>
		/// Signature, Photo, BarcodeFont and BarcodeImage follow HistVar10 implicitly as 60 to 63,
		/// so any change to the variable run above moves them too.
		/// </summary>
		[EnumMember]
		Signature,

		[EnumMember]
		Photo,	

		[EnumMember]
		BarcodeFont,		// font for manifest barcode - returns as string

		[EnumMember]
		BarcodeImage,		// image for manifest barcode (works only with SSRS)

		[EnumMember]
		FirstScanDate = 70,

		[EnumMember]
		ItemVar = 80,

		[EnumMember]
		HistVar,

		[EnumMember]
		OwnerRecipVar,

		/// <summary>
		/// From OwnerFirstName at 90, the values run unbroken to Attachments at 111, and months is
		/// pinned at 112 straight after. An implicit member inserted anywhere from 90 to 111 would
		/// push Attachments onto 112, the same value as months.
		/// </summary>
		[EnumMember]
		OwnerFirstName = 90,

		[EnumMember]
		OwnerLastName,

		[EnumMember]
		DestinationFirstName,

		[EnumMember]
		DestinationLastName,

		[EnumMember]
		DestinationEmailAddress,

		[EnumMember]
		DestinationRecipVar,

		[EnumMember]
		UpdatedByParent,

		[EnumMember]
		ExplicitOwnerId,

		[EnumMember]
		ExplicitDestId,

		[EnumMember]
		OriginalAssetId,
	
		[EnumMember]
		ManifestId,
	
		[EnumMember]
		AssetSourceId,
	
		[EnumMember]
		AssetType,
	
		[EnumMember]
		InsertDate,

		[EnumMember]
		ClientId,

		[EnumMember]
		ProfileId,

		[EnumMember]
		TotalRows,

		[EnumMember]
		BusinessMinutesFromFirstScan,

		[EnumMember]
		BusinessMinutesFromLastScan,

		[EnumMember]
		BusinessMinutesFromItemVar,

		[EnumMember]
		BusinessMinutesUntilItemVar,

		[EnumMember]
		Attachments,

		/// <summary>
		/// StatusCategory is fixed at 120. The run that starts at months, 112, ends at
		/// CurrentLocationFirstName, 119, so one more implicit member after it would also be 120.
		/// </summary>
		[EnumMember]
		StatusCategory = 120,

		[EnumMember]
		months = 112,

		[EnumMember]
		days,

		[EnumMember]
		dayOfWeek,

		[EnumMember]
		CurrentLocationName,

		[EnumMember]
		CurrentLocationId,

		[EnumMember]
		CurrentLocationEmailAddress,

		[EnumMember]
		CurrentLocationRecipVar,

		[EnumMember]
		CurrentLocationFirstName,

		/// <summary>
		/// CurrentLocationLastName, StatusColor and ImageId are placed by hand at 124, 121 and 123
		/// around StatusCategory, leaving 122 unused.
		/// </summary>
		[EnumMember]
		CurrentLocationLastName = 124,

		[EnumMember]
		StatusColor = 121,

		[EnumMember]
		ImageId = 123,


		// Bounds of the variable ranges that SearchOutputField folds into ItemVar, HistVar and OwnerRecipVar.
		FIRST_ITEM_VAR_FIELD = ItemVar1,
		LAST_ITEM_VAR_FIELD = ItemVar20,
		FIRST_HIST_VAR_FIELD = HistVar1,
		LAST_HIST_VAR_FIELD = HistVar10,
		FIRST_ASSET_VAR_FIELD = RecipVar1,
		LAST_ASSET_VAR_FIELD = RecipVar10,
		// Names the search output screens use.
		asset_id = AssetId,
		parent_id = ParentId,
		HParent = ParentId,
		status_id = Status,
		HStatus = Status,
		status_category_id = StatusCategory,
		owner_id = OwnerId,
		AssetOwner = OwnerId,
		owner_fullname = OwnerName,
		owner_last_name = OwnerLastName,
		owner_first_name = OwnerFirstName,
		owner_mailaddr = OwnerEmailAddress,
		/// <summary>
		/// EmailAddress here is an alias of OwnerEmailAddress at 19, whereas in SearchFilterFields
		/// it is a contract member of its own at 19.
		/// </summary>
		EmailAddress = OwnerEmailAddress,
		first_scan_date = FirstScanDate,
		last_scan_date = CurrentDate,
		HDate = CurrentDate,
		extl_carrier_name = ExternalCarrier,
		Carrier = ExternalCarrier,
		cur_location_name = CurrentLocation,
		CurrentLoc = CurrentLocation,
		last_scanned_by = CurrentInternalCarrier,
		IntraLoc = CurrentInternalCarrier,
		last_client_type_name = CurrentClientType,
		ClientType = CurrentClientType,
		last_client_name = CurrentClientName,
		ClientName = CurrentClientName,
		recip_id = DestinationId,
		DestID = DestinationId,
		recip_fullname = DestinationName,
		DestName = DestinationName,
		recip_first_name = DestinationFirstName,
		recip_last_name = DestinationLastName,
		recip_mailaddr = DestinationEmailAddress,
		cur_device_id = CurrentId,
		signature_img_sig = Signature,
		Sig = Signature,
		photo_img_photo = Photo,
		Snapshot = Photo,
		barcode_font = BarcodeFont,
		Bar = BarcodeFont,
		barcode_img = BarcodeImage,
		BarIMG = BarcodeImage,
		custitem_set = ItemVar,
		CustomIVar = ItemVar,
		custhistnotes_set = HistVar,
		CustomHVar = HistVar,
		custrecip_set = DestinationRecipVar,
		CustomAVar = OwnerRecipVar,
		custcontact_set = OwnerRecipVar,
	} // enum SearchOutputFields

    [DataContract]
	public enum SearchType
	{

		[EnumMember]
		None = 0,

		[EnumMember]
		Basic,

		[EnumMember]
		General,

		[EnumMember]
		Advanced,

		_Basic = Basic,
		_General = General,
		_Advanced = Advanced,
	} // enum SearchType

    /// <summary>
    /// Scopes run from Default at 0 to HistoricalCurrent at 3. None is an alias of Default, and the
    /// four current-only names are aliases of Current; none of them adds a scope.
    /// </summary>
    [DataContract]
	public enum AssetSearchType
	{

		[EnumMember]
		Default = 0,

		[EnumMember]
		Current,

		[EnumMember]
		HistoricalAll,

		[EnumMember]
        HistoricalCurrent,

        None = Default,
        CurrentOnly = Current,
        CurrentAssets = Current,
        Latest = Current,
        Asset = Current,
	} // enum AssetSearchType

    [DataContract]
	public enum SearchLogicalOperator
	{

		[EnumMember]
		None = 0,

		[EnumMember]
		And,

		[EnumMember]
		Or

	} // enum SearchLogicalOperator

	/// <summary>
	/// Seconds to Weeks are 1 to 5, and the singular names are aliases of the plural ones.
	/// </summary>
	[DataContract]
	public enum TimeSpanDatePart
	{
		[EnumMember]
		None = 0,

		[EnumMember]
		Seconds,
		
		[EnumMember]
		Minutes,
		
		[EnumMember]
		Hours,
		
		[EnumMember]
		Days,
		
		[EnumMember]
		Weeks,
		Second = Seconds,
		Minute = Minutes,
		Hour = Hours,
		Day = Days,
		Week = Weeks,
	} // enum TimeSpanDatePart
}
