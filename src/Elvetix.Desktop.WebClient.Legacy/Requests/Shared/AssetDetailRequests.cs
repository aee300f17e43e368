/*
 * Fetches the details of one asset with an authorized GET, passing the asset id as the "id" query
 * parameter.
 */
using Elvetix.Desktop.Core.Dtos;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Shared
{
	public static class AssetDetailRequests
	{
		public static AssetDetailsDto GetAssetDetails(this LegacyWebClient client, string assetId)
		{
			return client
				.CreateRequest("api/AssetDetails", new QueryParameter("id", assetId))
				.UseAuthorization()
				.Get<AssetDetailsDto>();
		}
	}
}
