/*
 * Extension methods that post search operations to lapi/dc paths with authorization. Calls that
 * carry a SearchCriteria or SearchCriteriaRecord register a new SearchCriteriaJsonConverter with
 * SendsJson, and GetSavedSearches registers one with ReceivesJson to read the records back.
 * DataSet results are read with ReceivesXml.
 */
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Search;
using Newtonsoft.Json;
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    public static class SearchRequests
    {
        /// <summary>
        /// Posts the bare searchId string as the body.
        /// </summary>
        public static bool CancelSearch(this LegacyWebClient client, string searchId)
        {
            return client
                .CreateRequest("lapi/dc/CancelSearch")
                .UseAuthorization()
                .Post<bool>(searchId);
        }

        /// <summary>
        /// The whole id array is the body, and the server's single bool is returned for all of the
        /// ids.
        /// </summary>
        public static bool DeleteSavedSearch(this LegacyWebClient client, int[] id)
        {
            return client
                .CreateRequest("lapi/dc/DeleteSavedSearch")
                .UseAuthorization()
                .Post<bool>(id);
        }

        /// <summary>
        /// The request and reply use different formats here: the criteria go out through SendsJson
        /// with the converter, and the results come back through ReceivesXml into a DataSet.
        /// </summary>
        public static DataSet FindAssets(this LegacyWebClient client, SearchCriteria searchCriteria)
        {
            return client
                .CreateRequest("lapi/dc/FindAssets")
                .UseAuthorization()
                .ReceivesXml()
                .SendsJson(new SearchCriteriaJsonConverter())
                .Post<DataSet>(searchCriteria);
        }

        public static SearchCriteriaRecord[] GetSavedSearches(this LegacyWebClient client)
        {
            return client
                .CreateRequest("lapi/dc/GetSavedSearches")
                .UseAuthorization()
                .ReceivesJson(new SearchCriteriaJsonConverter())
                .Post<SearchCriteriaRecord[]>(null);
        }

        /// <summary>
        /// Uses the same formats as FindAssets, but searchId is posted alongside the criteria in
        /// one object.
        /// </summary>
        public static DataSet PerformSearch(this LegacyWebClient client, SearchCriteria searchCriteria, string searchId)
        {
            return client
                .CreateRequest("lapi/dc/PerformSearch")
                .UseAuthorization()
                .ReceivesXml()
                .SendsJson(new SearchCriteriaJsonConverter())
                .Post<DataSet>(new { searchCriteria, searchId });
        }

        public static int UpdateSavedSearch(this LegacyWebClient client, SearchCriteriaRecord searchCriteriaRecord)
        {
            return client
                .CreateRequest("lapi/dc/UpdateSavedSearch")
                .UseAuthorization()
                .SendsJson(new SearchCriteriaJsonConverter())
                .Post<int>(searchCriteriaRecord);
        }

        /// <summary>
        /// No converter or format call is used here: the image collection is posted and the reply
        /// is read with the defaults.
        /// </summary>
        public static ElvetixImageDataCollection GetImageData(this LegacyWebClient client, ElvetixImageDataCollection imagesToReturn)
        {
            return client
                .CreateRequest("lapi/dc/GetImageData")
                .UseAuthorization()
                .Post<ElvetixImageDataCollection>(imagesToReturn);
        }
    }
}
