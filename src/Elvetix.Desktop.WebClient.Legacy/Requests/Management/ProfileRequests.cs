/*
 * Handles the profile lifecycle and profile settings. It covers fetching the data needed before
 * creating a profile, creating and deleting a profile, and reading and writing a profile's config
 * and the profile list. The DataSet reads and writes chain ReceivesXml or SendsXml. The
 * pre-create, create and delete calls post typed objects or anonymous bodies with no XML step.
 */
using System.Data;
using Elvetix.Contracts.Data.Profile;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class ProfileRequests
    {
        /// <summary>
        /// Posts a null body, so authorization is the only input this read sends.
        /// </summary>
        public static BeforeAddNewProfileData GetCreateNewProfileInfo(this LegacyWebClient client)
        {
            return client.CreateRequest("lapi/mc/GetCreateNewProfileInfo")
                .UseAuthorization()
                .Post<BeforeAddNewProfileData>(null);
        }

        /// <summary>
        /// The settings object is the whole body, and the method returns the int the call yields.
        /// </summary>
        public static int CreateNewProfile(this LegacyWebClient client, CreateNewProfileSettings newProfileSettings)
        {
            return client.CreateRequest("lapi/mc/CreateNewProfile")
                .UseAuthorization()
                .Post<int>(newProfileSettings);
        }

        /// <summary>
        /// The profile ID and the flag travel together as ProfileID and SaveData.
        /// </summary>
        public static bool DeleteProfile(this LegacyWebClient client, int profileID, bool bSaveData)
        {
            return client.CreateRequest("lapi/mc/DeleteProfile")
                .UseAuthorization()
                .Post<bool>(new { ProfileID = profileID, SaveData = bSaveData });
        }

        public static DataSet GetProfileConfig(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetProfileConfig")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        /// <summary>
        /// Takes no profile ID and posts a null body, unlike GetProfileConfig, which posts the ID
        /// alone.
        /// </summary>
        public static DataSet GetProfileList(this LegacyWebClient client)
        {
            return client.CreateRequest("lapi/mc/GetProfileList")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(null);
        }

        /// <summary>
        /// Each of the two update methods posts its whole DataSet with SendsXml and returns the
        /// call's boolean.
        /// </summary>
        public static bool UpdateProfileConfig(this LegacyWebClient client, DataSet ds)
        {
            return client.CreateRequest("lapi/mc/UpdateProfileConfig")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }

        public static bool UpdateProfileList(this LegacyWebClient client, DataSet ds)
        {
            return client.CreateRequest("lapi/mc/UpdateProfileList")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }
    }
}
