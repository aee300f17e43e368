/*
 * Uploads, lists and downloads asset files through the api/AssetFiles endpoints. An upload is sent
 * as a two-part multipart request: first a JSON metadata text part, then the raw file stream. A
 * download passes the caller's output stream to the request and reads the file size from the
 * response headers.
 */
using System;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using Elvetix.Desktop.WebClient.Legacy;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Shared
{
	public static class AssetFileRequests
	{
		public static void UploadFile(this LegacyWebClient client, AssetFileUploadRequestArgs args)
		{
			var metadata = new AssetFileUploadMetadataDto()
			{
				AssetHistoryIds = args.AssetHistoryIds
			};
			// The asset history ids are serialized to JSON text and sent as the part named
			// "metadata".
			var metadataPart = new LegacyWebRequestMultipart.StringContent()
			{
				Content = JsonConvert.SerializeObject(metadata)
				, Name = "metadata"
				, ContentType = "application/json"
			};
			// The file stream is copied from its current position, so the caller must rewind it
			// before calling if it has already been read.
			var filePart = new LegacyWebRequestMultipart.StreamContent()
			{
				Content = args.FileContent
				, Name = "file"
				, Filename = args.FileName
				, ContentType = "application/octet-stream"
			};

			// The parts are written in the order they are added, metadata first. Send<object>
			// closes the response and returns nothing.
			client
				.CreateMultipartRequest("api/AssetFiles", new QueryParameter("fileGuid", args.FileGuid))
				.UseAuthorization()
				.AddContentPart(metadataPart)
				.AddContentPart(filePart)
				.Send<object>();
		}

		public static FileLinkDto[] GetImageLinks(this LegacyWebClient client, string ahId)
		{
			return client.CreateRequest($"api/AssetFiles/ImageLinks/{ahId}")
				.UseAuthorization()
				.ReceivesJson()
				.Get<FileLinkDto[]>();
		}

		public static DownloadFileResult DownloadFile(this LegacyWebClient client, string fileGuid, Stream outputFileStream)
		{
			// Downloads use a five-second timeout and follow redirects.
			var request = client.CreateRequest($"api/AssetFiles/Download/{fileGuid}")
				.UseAuthorization()
				.RequestTimeout(TimeSpan.FromSeconds(5))
				.AllowAutoRedirect();

			request.WriteResponseStream = outputFileStream;

			var fileContent = request.Get<Stream>();
			// The null-conditional operators leave contentLength null when no headers were
			// recorded or the header is absent.
			var contentLength = request.LastResponseHeaders?["Content-Length"]?[0];

			var result = new DownloadFileResult()
			{
				FileContent = fileContent
			};

			// A header of "2048" gives a FileSize of 2048. A non-numeric value makes
			// Convert.ToInt64 throw.
			if (!string.IsNullOrEmpty(contentLength))
				result.FileSize = Convert.ToInt64(contentLength);

			return result;
		}
	}
	
	public class DownloadFileResult
	{
		public Stream FileContent { get; set; }
		/// <summary>
		/// Stays null when the response carried no Content-Length.
		/// </summary>
		public long? FileSize { get; set; }
	}

	class AssetFileUploadMetadataDto
	{
		public string[] AssetHistoryIds { get; set; }
	}

	public class AssetFileUploadRequestArgs
	{
		public string[] AssetHistoryIds { get; set; }
		public string FileName { get; set; }
		public string FileGuid { get; set; }
		
		public long FileSize { get; set; }
		public Stream FileContent { get; set; }
	}
}
