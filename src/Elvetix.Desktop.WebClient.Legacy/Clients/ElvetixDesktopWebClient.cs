/*
 * Adapts the desktop console service interface to HTTP. Each member passes the Client from
 * ElvetixWebClientBase and its own arguments to a static request helper for its area (recipients,
 * searches, reports, assets, advanced relationships, labels, screen layouts, flags, purchase
 * orders, misc) and returns what that helper returns. Only AuthenticateUser and AddRecipient add
 * logic of their own, and both of them only turn certain WebException failures into other
 * exception types.
 */
using Elvetix.Contracts;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Carrier;
using Elvetix.Contracts.Data.DesktopClient;
using Elvetix.Contracts.Data.Flags;
using Elvetix.Contracts.Data.Labels;
using Elvetix.Contracts.Data.PurchaseOrders;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Contracts.Data.ScreenLayouts;
using Elvetix.Contracts.Data.Search;
using Elvetix.Contracts.Security;
using Elvetix.Contracts.Services;
using Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient;
using System.Collections.Generic;
using System.Data;

//Elvetix Desktop Web Service Client.

namespace Elvetix.Desktop.WebClient.Legacy.Clients
{
    /// <summary>
    /// Proxy for an Elvetix Desktop Web Server Connection.
    /// </summary>
    public class ElvetixDesktopWebClient : ElvetixWebClientBase, IElvetixSpeedConsoleService
   {
        /// <summary>
        /// Implements IElvetixSpeedConsoleService over the web endpoints, so it can be the web
        /// factory behind ElvetixDesktopServiceProxy. Every method forwards the inherited Client to
        /// a request helper.
        /// </summary>
        public ZenneRixUserPrincipal AuthenticateUser(ZenneRixClientInfo clientInfo)
        {
            // Only WebException is caught here, so any other exception from the request passes
            // straight to the caller.
            try
            {
                return DesktopClientRequests.AuthenticateUser(Client, clientInfo);
            }
            catch (System.Net.WebException webEx)
            {
                // A 401 with a Code becomes an IntraAuthenticationException, as for the management console.
                IntraManagementServiceWebClient.ThrowIntraAuthenticationException(webEx);
                // Reached only if ThrowIntraAuthenticationException returns instead of throwing.
                // The bare throw then rethrows the original WebException with its stack trace
                // intact.
                throw;
            }
        }

        public bool ChangePassword(string newPassword)
        {
            // The helper's bool is returned as is. A WebException from this request is not caught
            // here, unlike in AuthenticateUser.
            return DesktopClientRequests.ChangePassword(Client, newPassword);
        }

        public Contracts.Data.Security.PasswordChangeAdditionalData GetPasswordRequirements()
        {
            return DesktopClientRequests.GetPasswordRequirements(Client);
        }



        /// <summary>
        /// Returns the helper's AddNewRecipientReturn on success. On a 409 the caller gets a new
        /// FaultException wrapping a fresh DuplicateRecipientException, and the WebException and
        /// its response are not attached to it.
        /// </summary>
        public AddNewRecipientReturn AddRecipient(RecipientRecord recipient)
        {
            // The when filter on the catch runs before any unwinding. A WebException with no
            // response makes the as-cast null, so ?. yields null, which never equals Conflict, and
            // that exception passes on unchanged, as does a response with any status other than
            // 409.
            try
            {
                return RecipientRequests.AddRecipient(Client, recipient);
            }
            catch (System.Net.WebException webEx) when ((webEx.Response as System.Net.HttpWebResponse)?.StatusCode == System.Net.HttpStatusCode.Conflict)
            {
                // A taken id comes back as 409: the fault the add-recipient dialogs catch over WCF.
                throw new System.ServiceModel.FaultException<DuplicateRecipientException>(new DuplicateRecipientException());
            }
        }

        /// <summary>
        /// RecipientRequests wraps the config set id and the query dictionary into one posted
        /// object and reads the DataSet back with ReceivesXml.
        /// </summary>
        public DataSet GetCustomRepientViewData(int customRecipViewConfigSetId, Dictionary<string, string> queryParameters)
        {
            return RecipientRequests.GetCustomRepientViewData(Client, customRecipViewConfigSetId, queryParameters);
        }

        public DataSet GetFilteredRecipients(RecipientFilterClause[] recipientFilter)
        {
            return RecipientRequests.GetFilteredRecipients(Client, recipientFilter);
        }

        public bool UpdateCustomRecipient(RecipientRecord recipient)
        {
            return RecipientRequests.UpdateCustomRecipient(Client, recipient);
        }



        public bool CancelSearch(string searchId)
        {
            return SearchRequests.CancelSearch(Client, searchId);
        }

        public bool DeleteSavedSearch(int[] id)
        {
            return SearchRequests.DeleteSavedSearch(Client, id);
        }

        public DataSet FindAssets(SearchCriteria searchCriteria)
        {
            return SearchRequests.FindAssets(Client, searchCriteria);
        }

        public SearchCriteriaRecord[] GetSavedSearches()
        {
            return SearchRequests.GetSavedSearches(Client);
        }

        /// <summary>
        /// Uses the same SearchRequests path as FindAssets, but searchId is posted together with
        /// the criteria in one object.
        /// </summary>
        public DataSet PerformSearch(SearchCriteria searchCriteria, string searchId)
        {
            return SearchRequests.PerformSearch(Client, searchCriteria, searchId);
        }

        public int UpdateSavedSearch(SearchCriteriaRecord searchCriteriaRecord)
        {
            return SearchRequests.UpdateSavedSearch(Client, searchCriteriaRecord);
        }

        /// <summary>
        /// Calls SearchRequests by its namespace-qualified name. The imagesToReturn collection is
        /// posted as the whole request body.
        /// </summary>
        public ElvetixImageDataCollection GetImageData(ElvetixImageDataCollection imagesToReturn)
        {
            return Requests.DesktopClient.SearchRequests.GetImageData(Client, imagesToReturn);
        }




        /// <summary>
        /// GenerateReport takes the four values separately, and ReportRequests packs them into one
        /// anonymous object. GenerateReportV2 sends a single GenerateReportParameters as the body
        /// instead.
        /// </summary>
        public ReportFile GenerateReport(int reportId, ElvetixStandardReportParameters standardParameters,
            ReportParameterInputValue[] reportParameterValues, ReportExportFormatType exportFormatType)
        {
            return ReportRequests.GenerateReport(Client, reportId, standardParameters, reportParameterValues, exportFormatType);
        }

        public ReportFile GenerateReportV2(GenerateReportParameters reportParameters)
        {
            return ReportRequests.GenerateReportV2(Client, reportParameters);
        }

        /// <summary>
        /// The ref is passed through to ReportRequests.GetReportFiles, which overwrites it with the
        /// parameters the server returns. After the call, the caller's variable holds the reply's
        /// parameters, not what it passed in.
        /// </summary>
        public ReportFile[] GetReportFiles(int reportId, ref ElvetixStandardReportParameters standardParameters)
        {
            return ReportRequests.GetReportFiles(Client, reportId, ref standardParameters);
        }

        public DataSet GetReportNames()
        {
            return ReportRequests.GetReportNames(Client);
        }

        public ReportParameterFieldDefinition[] GetReportParameters(int reportId, ElvetixStandardReportParameters standardParameters)
        {
            return ReportRequests.GetReportParameters(Client, reportId, standardParameters);
        }

        public DataSet RunReportQuery(string authKey, string query, bool @readonly)
        {
            return ReportRequests.RunReportQuery(Client, authKey, query, @readonly);
        }




        public int DeleteAssets(string[] assetId)
        {
            return AssetRequests.DeleteAssets(Client, assetId);
        }

        public DataSet GetAssetChildItems(string assetId)
        {
            return AssetRequests.GetAssetChildItems(Client, assetId);
        }

        public AssetRecord[] GetAssetsByHistoryId(int[] ahIds)
        {
            return AssetRequests.GetAssetsByHistoryId(Client, ahIds);
        }

        public AfterManifestSubmitReturnData AfterSubmitManifest(AfterManifestSubmitInputData input)
        {
            return AssetRequests.AfterSubmitManifest(Client, input);
        }

        /// <summary>
        /// Returns nothing, so a caller learns of a failure from this method only through an
        /// exception.
        /// </summary>
        public void BulkUpdateStatuses(string[] assetIds, string status)
        {
            AssetRequests.BulkUpdateStatuses(Client, assetIds, status);
        }

        /// <summary>
        /// maxNumHistoryRecords is passed on untouched, with no range check here.
        /// </summary>
        public AssetRecord GetExistingAsset(string assetId, int maxNumHistoryRecords)
        {
            return AssetRequests.GetExistingAsset(Client, assetId, maxNumHistoryRecords);
        }

        public int UpdateAsset(AssetRecord asset)
        {
            return AssetRequests.UpdateAsset(Client, asset);
        }

        /// <summary>
        /// UpdateAsset and UpdateAsset2 call different helper methods, and each returns the
        /// helper's int unchanged.
        /// </summary>
        public int UpdateAsset2(UpdateAssetData assetData)
        {
            return AssetRequests.UpdateAsset2(Client, assetData);
        }

        public void UploadAssetFiles(AssetAttachmentUpload[] assetFileRecords)
        {
            AssetRequests.UploadAssetFiles(Client, assetFileRecords);
        }

        public ProcessAssetReturnData ProcessNewAsset(ProcessAssetInput input)
        {
            return AssetRequests.ProcessNewAsset(Client, input);
        }

        public bool InsertImageData(AssetImageRecord signature, AssetImageRecord[] photos)
        {
            return AssetRequests.InsertImageData(Client, signature, photos);
        }

        public ProcessExternalCarrierResult ProcessExternalCarrier(ProcessExternalCarrierInput input)
        {
            return AssetRequests.ProcessExternalCarrier(Client, input);
        }



        public DataSet GetAdvancedRelationships()
        {
            return AdvRelRequests.GetAdvancedRelationships(Client);
        }

        /// <summary>
        /// The dictionary goes to the helper as given, and a null or empty dictionary is not
        /// checked here.
        /// </summary>
        public DataSet ProcessServerSideAdvRelAction(int actionId, Dictionary<string, string> hshVarValues)
        {
            return AdvRelRequests.ProcessServerSideAdvRelAction(Client, actionId, hshVarValues);
        }




        public LabelRecord GetLabel(int labelId)
        {
            return LabelRequests.GetLabel(Client, labelId);
        }

        public int UpdateLabel(LabelRecord label)
        {
            return LabelRequests.UpdateLabel(Client, label);
        }




        /// <summary>
        /// layoutId may be null. ScreenLayoutRequests posts it as is inside one object with
        /// screenLayoutInfo, and the int comes straight from the response.
        /// </summary>
        public int AddUpdateScreenLayout(int? layoutId, ScreenLayoutRecord screenLayoutInfo)
        {
            return ScreenLayoutRequests.AddUpdateScreenLayout(Client, layoutId, screenLayoutInfo);
        }

        public DataSet GetScreenLayouts()
        {
            return ScreenLayoutRequests.GetScreenLayouts(Client);
        }

        /// <summary>
        /// ScreenLayoutRequests sends the DataSet with SendsXml. Nothing is returned, so the
        /// outcome shows only through an exception.
        /// </summary>
        public void UpdateScreenLayouts(DataSet dsScreenLayouts)
        {
            ScreenLayoutRequests.UpdateScreenLayouts(Client, dsScreenLayouts);
        }

        public DataSet GetFlags(FlagType flagType, string refId)
        {
            return FlagRequests.GetFlags(Client, flagType, refId);
        }

        public int UpdateFlag(FlagOperation flagOp, FlagRecord flag)
        {
            return FlagRequests.UpdateFlag(Client, flagOp, flag);
        }




        public bool UpdatePurchaseOrder(LineItemReceivedRecord[] linesReceived)
        {
            return PurchaseOrderRequests.UpdatePurchaseOrder(Client, linesReceived);
        }

        /// <summary>
        /// po_id is posted as the bare string body.
        /// </summary>
        public PurchaseOrderRecord GetPurchaseOrder(string po_id)
        {
            return PurchaseOrderRequests.GetPurchaseOrder(Client, po_id);
        }



        public bool AddCustomCarrier(string carrierCode, string carrierName)
        {
            return MiscRequests.AddCustomCarrier(Client, carrierCode, carrierName);
        }

        /// <summary>
        /// getData is posted as the body, and MiscRequests reads the ElriNorData reply with
        /// ReceivesXml.
        /// </summary>
        public ElriNorData GetDesktopClientData(ElriNorDataParts getData)
        {
            return MiscRequests.GetDesktopClientData(Client, getData);
        }

        /// <summary>
        /// GetIntraListValues maps to MiscRequests.GetElvetixListValues and its endpoint.
        /// paramValue is typed object, so whatever it holds is placed in the posted object next to
        /// listType.
        /// </summary>
        public ElvetixValueListItem[] GetIntraListValues(ElvetixValueListType listType, object paramValue)
        {
            return MiscRequests.GetElvetixListValues(Client, listType, paramValue);
        }

        /// <summary>
        /// Each of the three URL getters posts a null body and returns the string from the
        /// response. Nothing here caches the result.
        /// </summary>
        public string GetManagementConsoleClickOnceUrl()
        {
            return MiscRequests.GetManagementConsoleClickOnceUrl(Client);
        }

        public string GetWebReportsUrl()
        {
            return MiscRequests.GetWebReportsUrl(Client);
        }

        public string GetWebUrl()
        {
            return MiscRequests.GetWebUrl(Client);
        }

        /// <summary>
        /// MiscRequests sends the settings DataSet with SendsXml, and the bool reply is returned
        /// unchanged.
        /// </summary>
        public bool UpdateClientConfig(DataSet dsSettings)
        {
            return MiscRequests.UpdateClientConfig(Client, dsSettings);
        }
    }
}
