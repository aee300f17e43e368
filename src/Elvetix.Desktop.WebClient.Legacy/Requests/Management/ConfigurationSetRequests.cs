/*
 * Extension methods on LegacyWebClient that read configuration sets, or one version of a set, as
 * DataSets, and send edited sets back through authorized lapi/mc requests.
 */
using System;
using System.Data;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class ConfigurationSetRequests
    {
        public static DataSet GetConfigurationSets(this LegacyWebClient client, int profileId)
        {
            return client.CreateRequest("lapi/mc/GetConfigurationSets")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static DataSet GetConfigurationSetVersion(this LegacyWebClient client, int configSetId, int version)
        {
            // The set id and the version number go together in one anonymous object, and the reply
            // is read as XML.
            return client.CreateRequest("lapi/mc/GetConfigurationSetVersion")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { configSetId, version });
        }

        public static void UpdateConfigurationSets(this LegacyWebClient client, DataSet dsConfigurationSets)
        {
            // Sends the edited DataSet as XML and discards the response through Post<Object>.
            client.CreateRequest("lapi/mc/UpdateConfigurationSets")
                .UseAuthorization()
                .SendsXml()
                .Post<Object>(dsConfigurationSets);
        }
    }
}
