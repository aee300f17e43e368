/*
 * Exposes the asset endpoints as extension methods on LegacyWebClient, each one building a request
 * from its path, turning on authorization, and posting a single body. Where a call needs more than
 * one argument, the values are wrapped in an anonymous object so they still go out as one body; a
 * single input is posted as it is. Methods that return nothing post with Post<object> and drop the
 * reply.
 */
using System.Data;
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Flags;
using Elvetix.Contracts.Data.Labels;
using Elvetix.Contracts.Data.Reporting;
using Elvetix.Contracts.Data.Password;
using Elvetix.Contracts.Data.ValueLists;
using Elvetix.Contracts.Data.KioskPrintService;
using Elvetix.Contracts.Data.SystemUsers;
using Elvetix.Contracts.Data.RateEngine;
using Elvetix.Contracts.Scheduler;
using Elvetix.Contracts.Reporting;
using Elvetix.Contracts.Security;
using Elvetix.Contracts.Dtos;
using Elvetix.Core.Tasks;
using Elvetix.Core.Tasks.Converters;
using Elvetix.Core.ServiceAccounts;
using Elvetix.Desktop.Core.Dtos;
using Newtonsoft.Json;
using Elvetix.Desktop.WebClient.Legacy.Requests;
using Carrier = Elvetix.Contracts.Data.Carrier;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    /// <summary>
    /// Extension methods for the asset endpoints under lapi/dc.
    /// </summary>
    public static class AssetRequests
    {
        /// <summary>
        /// Despite the singular name, assetId is an array of ids; the server returns an int.
        /// </summary>
        public static int DeleteAssets(this LegacyWebClient client, string[] assetId)
        {
            // The whole id array is the post body, and the int from the server is passed back
            // unchanged.
            return client
                .CreateRequest("lapi/dc/DeleteAssets")
                .UseAuthorization()
                .Post<int>(assetId);
        }

        public static DataSet GetAssetChildItems(this LegacyWebClient client, string assetId)
        {
            // This is the only call here that adds ReceivesXml before posting. It reads the reply
            // as a DataSet rather than typed records, and the id goes out as a bare string.
            return client
                .CreateRequest("lapi/dc/GetAssetChildItems")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(assetId);
        }

        public static AssetRecord[] GetAssetsByHistoryId(this LegacyWebClient client, int[] ahIds)
        {
            // The ids are history ids, not asset ids. The int array is posted as is, and one
            // AssetRecord array comes back for the whole batch.
            return client
                .CreateRequest("lapi/dc/GetAssetsByHistoryId")
                .UseAuthorization()
                .Post<AssetRecord[]>(ahIds);
        }

        public static AfterManifestSubmitReturnData AfterSubmitManifest(this LegacyWebClient client, AfterManifestSubmitInputData input)
        {
            // The input object is posted without changes, and the reply is read straight into
            // AfterManifestSubmitReturnData.
            return client
                .CreateRequest("lapi/dc/AfterSubmitManifest")
                .UseAuthorization()
                .Post<AfterManifestSubmitReturnData>(input);
        }

        /// <summary>
        /// The property name New_Status is the one the server reads, so it must keep its
        /// underscore.
        /// </summary>
        public static void BulkUpdateStatuses(this LegacyWebClient client, string[] assetIds, string status)
        {
            // Post<object> only sends the request. Any reply is discarded, so the caller learns
            // nothing beyond whether the call returned.
            client
                .CreateRequest("lapi/dc/BulkUpdateStatuses")
                .UseAuthorization()
                .Post<object>(new
                {
                    AssetIds = assetIds,
                    New_Status = status,
                });
        }

        /// <summary>
        /// maxNumHistoryRecords is sent to the server to limit how many history records come back
        /// with the asset.
        /// </summary>
        public static AssetRecord GetExistingAsset(this LegacyWebClient client, string assetId, int maxNumHistoryRecords)
        {
            // The property names AssetID and MaxNumHistoryRecords are what the body carries, so
            // renaming either one changes the request the server sees.
            return client
                .CreateRequest("lapi/dc/GetExistingAsset")
                .UseAuthorization()
                .Post<AssetRecord>(new
                {
                    AssetID = assetId,
                    MaxNumHistoryRecords = maxNumHistoryRecords,
                });
        }

        public static int UpdateAsset(this LegacyWebClient client, AssetRecord asset)
        {
            // The whole record is posted. UpdateAsset2 goes to its own endpoint instead of this
            // one.
            return client.CreateRequest("lapi/dc/UpdateAsset")
                .UseAuthorization()
                .Post<int>(asset);
        }

        /// <summary>
        /// A separate endpoint from UpdateAsset that takes a wider input type.
        /// </summary>
        public static int UpdateAsset2(this LegacyWebClient client, UpdateAssetData assetData)
        {
            return client.CreateRequest("lapi/dc/UpdateAsset2")
                .UseAuthorization()
                .Post<int>(assetData);
        }

        public static void UploadAssetFiles(this LegacyWebClient client, AssetAttachmentUpload[] assetFileRecords)
        {
            // All attachment records travel in one post, and, as with BulkUpdateStatuses, the
            // reply is dropped.
            client.CreateRequest("lapi/dc/UploadAssetFiles")
                .UseAuthorization()
                .Post<object>(assetFileRecords);
        }

        public static ProcessAssetReturnData ProcessNewAsset(this LegacyWebClient client, ProcessAssetInput input)
        {
            // The input goes out unchanged, and the reply is read into ProcessAssetReturnData for
            // the caller.
            return client.CreateRequest("lapi/dc/ProcessNewAsset")
                .UseAuthorization()
                .Post<ProcessAssetReturnData>(input);
        }

        /// <summary>
        /// The signature and the photos go together in one request.
        /// </summary>
        public static bool InsertImageData(this LegacyWebClient client, AssetImageRecord signature, AssetImageRecord[] photos)
        {
            // The bool the server sends back is handed to the caller as it is.
            return client.CreateRequest("lapi/dc/InsertImageData")
                .UseAuthorization()
                .Post<bool>(new
                {
                    Signature = signature,
                    Photos = photos,
                });
        }

        public static Carrier.ProcessExternalCarrierResult ProcessExternalCarrier(this LegacyWebClient client, Carrier.ProcessExternalCarrierInput input)
        {
            // Carrier is the alias declared at the top of the file for
            // Elvetix.Contracts.Data.Carrier, so both the input and the result types come from
            // that namespace.
            return client.CreateRequest("lapi/dc/ProcessExternalCarrier")
                .UseAuthorization()
                .Post<Carrier.ProcessExternalCarrierResult>(input);
        }
    }
}
