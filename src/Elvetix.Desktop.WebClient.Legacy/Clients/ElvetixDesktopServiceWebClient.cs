/*
 * Exposes asset file and asset detail operations through a settable static Instance. Each method
 * hands the inherited Client to a static helper in AssetFileRequests or AssetDetailRequests and
 * returns its result unchanged, so the class adds no state or error handling of its own.
 */
using Elvetix.Desktop.WebClient.Legacy.Requests.Shared;
using System.IO;

//Elvetix Desktop Web Service Client.

namespace Elvetix.Desktop.WebClient.Legacy.Clients
{
    /// <summary>
    /// Proxy for an Elvetix Desktop Web Server Connection.
    /// </summary>
    public class ElvetixDesktopServiceWebClient : ElvetixWebClientBase, IElvetixDesktopServiceWebClient
    {
        /// <summary>
        /// Nothing here assigns Instance, so it is null until it is set from outside.
        /// </summary>
        public static ElvetixDesktopServiceWebClient Instance { get; set; }

        public void UploadFile(AssetFileUploadRequestArgs args)
        {
            AssetFileRequests.UploadFile(Client, args);
        }

        public Core.Dtos.AssetDetailsDto GetAssetDetails(string assetId)
        {
            return AssetDetailRequests.GetAssetDetails(Client, assetId);
        }

        public FileLinkDto[] GetImageLinks(string ahId)
        {
            return AssetFileRequests.GetImageLinks(Client, ahId);
        }

        public DownloadFileResult DownloadFile(string fileGuid, Stream outputFileStream)
        {
            return AssetFileRequests.DownloadFile(Client, fileGuid, outputFileStream);
        }
    }
}
