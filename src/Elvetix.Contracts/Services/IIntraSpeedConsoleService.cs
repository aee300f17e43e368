using System.Collections.Generic;
using System.Data;
using System.ServiceModel;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Search;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Security;
using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Contracts.Data.Labels;
using Elvetix.Contracts.Data.Flags;
using Elvetix.Contracts.Data.ScreenLayouts;
using Elvetix.Contracts.Data.DesktopClient;
using Elvetix.Contracts.Data.PurchaseOrders;
using Elvetix.Contracts.Data.Carrier;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Core;
using System;

namespace Elvetix.Contracts.Services {
	/// <summary>
	/// Service interface used by the speed console.
	/// </summary>
	[ServiceContract(Namespace = "urn:brivobex:intra:svcs")]
	public interface IIntraSpeedConsoleService {
		/// <summary>
		/// Performs authentication of the specified user.
		/// </summary>
		/// <param name="clientInfo">The login info for the client.</param>
		/// <returns>An <see cref="ZenneRixUserPrincipal" /> object representing the authenticated user.</returns>
		[OperationContract]
		[FaultContract(typeof (ServerAuthenticationException))]
		[FaultContract(typeof (ServerAuthorizationException))]
		[FaultContract(typeof (ZenneRixLicenseException))]
		ZenneRixUserPrincipal AuthenticateUser(ZenneRixClientInfo clientInfo);

		/// <summary>
		/// Attempts to change the authenticated user's password.
		/// </summary>
		/// <param name="newPassword">The new password.</param>
		/// <returns>Boolean value to indicate success/failure.</returns>
		[OperationContract]
		[FaultContract(typeof (ServerAuthenticationException))]
		[FaultContract(typeof (ServerAuthorizationException))]
		[FaultContract(typeof(ZenneRixLicenseException))]
		[FaultContract(typeof(ChangePasswordException))]
		bool ChangePassword(string newPassword);

        /// <summary>
        /// Gets the password requirements.
        /// </summary>
        [OperationContract]
        PasswordChangeAdditionalData GetPasswordRequirements();

        /// <summary>
		/// Gets the desktop client data.
		/// </summary>
		[OperationContract]
		ElriNorData GetDesktopClientData(ElriNorDataParts getData);

		/// <summary>
		/// Returns the flags of one FlagType attached to the item identified by refId. The result
		/// is an untyped DataSet, so callers depend on the table and column names the server fills
		/// in.
		/// </summary>
		[OperationContract]
		DataSet GetFlags(FlagType flagType, string refId);

		/// <summary>
		/// Gets the report names.
		/// </summary>
		[OperationContract]
		DataSet GetReportNames();

		/// <summary>
		/// Processes a new asset.
		/// </summary>
		/// <param name="input">The input.</param>
		[OperationContract]
		ProcessAssetReturnData ProcessNewAsset(ProcessAssetInput input);

        /// <summary>
        /// Handles an item that arrives through an outside carrier. Input and result are wrapped in
        /// single objects, so new fields can be added without changing the operation signature.
        /// </summary>
        [OperationContract]
        ProcessExternalCarrierResult ProcessExternalCarrier(ProcessExternalCarrierInput input);

        /// <summary>
        /// flagOp decides what is done with the flag record, so the same FlagRecord can be used for
        /// different operations. The int result is a count or an id from the server, depending on
        /// flagOp.
        /// </summary>
        [OperationContract]
        int UpdateFlag(FlagOperation flagOp, FlagRecord flag);

		/// <summary>
		/// Updates the client config.
		/// </summary>
		/// <param name="dsSettings">The ds settings to save.</param>
		[OperationContract]
		bool UpdateClientConfig(DataSet dsSettings);

		/// <summary>
		/// searchId is chosen by the caller and is the handle that CancelSearch later uses to stop
		/// this search. A caller that wants to cancel must keep the same value it passed here.
		/// </summary>
		[OperationContract]
		DataSet PerformSearch(SearchCriteria searchCriteria, string searchId);

		/// <summary>
		/// Finds assets based on the search criteria
		/// </summary>
		/// <param name="searchCriteria">The search criteria.</param>
		/// <returns>Matching results</returns>
		[OperationContract]
		DataSet FindAssets(SearchCriteria searchCriteria);

		/// <summary>
		/// Gets the asset child items.
		/// </summary>
		/// <param name="assetId">Asset id to evaluate for child assets.</param>
		[OperationContract]
		DataSet GetAssetChildItems(string assetId);

		/// <summary>
		/// Cancels the search.
		/// </summary>
		/// <param name="searchId">The SearchId to be canceled.</param>
		[OperationContract]
		bool CancelSearch(string searchId);

		/// <summary>
		/// Gets the saved searches.
		/// </summary>
		[OperationContract]
		SearchCriteriaRecord[] GetSavedSearches();

		/// <summary>
		/// Updates the saved search.
		/// </summary>
		/// <param name="searchCriteriaRecord">The search criteria record.</param>
		[OperationContract]
		int UpdateSavedSearch(SearchCriteriaRecord searchCriteriaRecord);

		/// <summary>
		/// Deletes the saved search.
		/// </summary>
		/// <param name="id">The identifier.</param>
		[OperationContract]
		bool DeleteSavedSearch(int[] id);

		/// <summary>
		/// Deletes the assets.
		/// </summary>
		/// <param name="assetId">The asset id.</param>
		[OperationContract]
		int DeleteAssets(string[] assetId);

		/// <summary>
		/// Updates the asset.
		/// </summary>
		/// <param name="asset">The asset.</param>
		[OperationContract]
		int UpdateAsset(AssetRecord asset);

		/// <summary>
		/// Updates the asset.
		/// </summary>
		/// <param name="assetData">The asset data.</param>
		[OperationContract]
		int UpdateAsset2(UpdateAssetData assetData);

		/// <summary>
		/// The signature and the photos are sent together in one call. Callers with only a
		/// signature or only photos still pass both parameters.
		/// </summary>
		[OperationContract]
		bool InsertImageData(AssetImageRecord signature, AssetImageRecord[] photos);

		/// <summary>
		/// maxNumHistoryRecords limits how many history entries come back with the asset. This
		/// keeps the reply size bounded for items with a long history.
		/// </summary>
		[OperationContract]
		AssetRecord GetExistingAsset(string assetId, int maxNumHistoryRecords);

        /// <summary>
        /// Performs post-update of asset/label information after submitting a manifest.
        /// </summary>
	    [OperationContract]
	    AfterManifestSubmitReturnData AfterSubmitManifest(AfterManifestSubmitInputData input);

	    /// <summary>
	    /// Gets the image data.
	    /// </summary>
	    /// <param name="imagesToReturn">The images to return.</param>
	    [OperationContract]
		IntraImageDataCollection GetImageData(IntraImageDataCollection imagesToReturn);

		/// <summary>
		/// Adds the new recipient.
		/// </summary>
		/// <param name="recipient">The recipient.</param>
		[OperationContract]
		[FaultContract(typeof(DuplicateRecipientException))]
		AddNewRecipientReturn AddRecipient(RecipientRecord recipient);

		/// <summary>
		/// Gets the label.
		/// </summary>
		/// <param name="labelId">The label id.</param>
		[OperationContract]
		LabelRecord GetLabel(int labelId);

		/// <summary>
		/// Updates the label.
		/// </summary>
		/// <param name="label">The label.</param>
		[OperationContract]
		int UpdateLabel(LabelRecord label);

		/// <summary>
		/// Uploads the asset files.
		/// </summary>
		/// <param name="assetFileRecords">The asset file records.</param>
		[OperationContract]
		void UploadAssetFiles(AssetAttachmentUpload[] assetFileRecords);

		/// <summary>
		/// Gets the web URL.
		/// </summary>
		[OperationContract]
		string GetWebUrl();

		/// <summary>
		/// Gets the web reports URL.
		/// </summary>
		[OperationContract]
		string GetWebReportsUrl();

        /// <summary>
        /// Gets the management console click once URL.
        /// </summary>
        [OperationContract]
        string GetManagementConsoleClickOnceUrl();

		/// <summary>
		/// Gets the filtered recipients.
		/// </summary>
		/// <param name="recipientFilter">The recipient filter.</param>
		[OperationContract]
		DataSet GetFilteredRecipients(RecipientFilterClause[] recipientFilter);

		/// <summary>
		/// Gets the custom repient view data.
		/// </summary>
		/// <param name="customRecipViewConfigSetId">The custom recip view config set id.</param>
		/// <param name="queryParameters">The query parameters.</param>
		[OperationContract]
		DataSet GetCustomRepientViewData(int customRecipViewConfigSetId, Dictionary<string, string> queryParameters);

		/// <summary>
		/// Updates the custom recipient.
		/// </summary>
		/// <param name="recipient">The recipient.</param>
		[OperationContract]
		bool UpdateCustomRecipient(RecipientRecord recipient);

		/// <summary>
		/// Processes the server side adv rel action.
		/// </summary>
		/// <param name="actionId">The action id.</param>
		/// <param name="hshVarValues">The HSH var values.</param>
		[OperationContract]
		DataSet ProcessServerSideAdvRelAction(int actionId, Dictionary<string, string> hshVarValues);

		/// <summary>
		/// Gets the advanced relationships.
		/// </summary>
		[OperationContract]
		DataSet GetAdvancedRelationships();

		/// <summary>
		/// Bulks the update statuses.
		/// </summary>
		/// <param name="assetIds">The asset ids.</param>
		/// <param name="status">The status.</param>
		[OperationContract]
		void BulkUpdateStatuses(string[] assetIds, string status);

		/// <summary>
		/// Gets the assets by history id.
		/// </summary>
		/// <param name="ahIds">The ah ids.</param>
		[OperationContract]
		AssetRecord[] GetAssetsByHistoryId(int[] ahIds);

		/// <summary>
		/// Updates the screen layouts.
		/// </summary>
		/// <param name="dsScreenLayouts">The ds screen layouts.</param>
		[OperationContract]
		void UpdateScreenLayouts(DataSet dsScreenLayouts);

		/// <summary>
		/// Gets the ScreenLayouts.
		/// </summary>
		[OperationContract]
		DataSet GetScreenLayouts();

		/// <summary>
		/// Adds/Updates the screen layout.
		/// </summary>
		/// <param name="layoutId">The layout id.</param>
		/// <param name="screenLayoutInfo">The info for the screen layout.</param>
		[OperationContract]
		int AddUpdateScreenLayout(int? layoutId, ScreenLayoutRecord screenLayoutInfo);

		/// <summary>
		/// Adds a new carrier
		/// </summary>
		/// <param name="carrierCode">The carrier code.</param>
		/// <param name="carrierName">Name of the carrier.</param>
		[OperationContract]
		bool AddCustomCarrier(string carrierCode, string carrierName);

		/// <summary>
		/// Gets the purchase order.
		/// </summary>
		/// <param name="po_id">The po_id.</param>
		[OperationContract]
		PurchaseOrderRecord GetPurchaseOrder(string po_id);

		/// <summary>
		/// Updates the purchase order.
		/// </summary>
		/// <param name="linesReceived">The lines received.</param>
		[OperationContract]
		bool UpdatePurchaseOrder(LineItemReceivedRecord[] linesReceived);

		/// <summary>
		/// Gets the report parameters.
		/// </summary>
		/// <param name="reportId">The report id.</param>
		/// <param name="standardParameters">The standard parameters.</param>
		[OperationContract]
		ReportParameterFieldDefinition[] GetReportParameters(int reportId, IntraStandardReportParameters standardParameters);

		/// <summary>
		/// Finds existing and/or paged report files that meet the selection criteria
		/// </summary>
		/// <param name="reportId">The report id.</param>
		/// <param name="standardParameters">The standard parameters.</param>
		[OperationContract]
		ReportFile[] GetReportFiles(int reportId, ref IntraStandardReportParameters standardParameters);

		/// <summary>
		/// Generates the report.
		/// </summary>
		/// <param name="reportId">The report id.</param>
		/// <param name="standardParameters">The standard parameters.</param>
		/// <param name="reportParameterValues">The report parameter values.</param>
		/// <param name="exportFormatType">Type of the export format.</param>
		[OperationContract]
		ReportFile GenerateReport(int reportId, IntraStandardReportParameters standardParameters, ReportParameterInputValue[] reportParameterValues, ReportExportFormatType exportFormatType);

		/// <summary>
		/// Generates a report version 2.
		/// </summary>
		/// <param name="reportParameters">The report parameters.</param>
		[OperationContract]
		ReportFile GenerateReportV2(GenerateReportParameters reportParameters);

		/// <summary>
		/// The @ prefix lets the C# keyword readonly be used as the parameter name. WCF names this
		/// message part "readonly", so renaming the parameter changes the wire contract. The query
		/// text and authKey are passed through as given, and the result is an untyped DataSet.
		/// </summary>
		[OperationContract]
		DataSet RunReportQuery(string authKey, string query, bool @readonly);

		/// <summary>
		/// Gets the intra list values.
		/// </summary>
		/// <param name="listType">Type of the list.</param>
		[OperationContract]
		IntraValueListItem[] GetIntraListValues(IntraValueListType listType, object paramValue);
	}
}
