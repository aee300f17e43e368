/*
 * Covers license checks and the steps of a license update as authorized POSTs. None of these calls
 * chain ReceivesXml or SendsXml. Three of them post a null body, and the other two send an array
 * or a pair of strings.
 */
using Elvetix.Contracts.Data.License;
using Elvetix.Contracts.Security;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class LicenseRequests
    {
        public static bool IsAppLicensed(this LegacyWebClient client)
        {
            return client.CreateRequest("lapi/mc/IsAppLicensed")
                .UseAuthorization()
                .Post<bool>(null);
        }

        public static ZenneRixLicenseInformation RetrieveLicenseInformation(this LegacyWebClient client)
        {
            return client.CreateRequest("lapi/mc/RetrieveLicenseInformation")
                .UseAuthorization()
                .Post<ZenneRixLicenseInformation>(null);
        }

        /// <summary>
        /// Begin and End are separate requests with no state shared in this class. Nothing here
        /// enforces the order of the calls or links the string returned here to the later call.
        /// </summary>
        public static string BeginLicenseUpdate(this LegacyWebClient client)
        {
            return client.CreateRequest("lapi/mc/BeginLicenseUpdate")
                .UseAuthorization()
                .Post<string>(null);
        }

        /// <summary>
        /// The whole array of license states is the body. The object result is dropped.
        /// </summary>
        public static void EnableClientLicense(
            this LegacyWebClient client,
            AppLicenseState[] licenseStates)
        {
            client.CreateRequest("lapi/mc/EnableClientLicense")
                .UseAuthorization()
                .Post<object>(licenseStates);
        }

        /// <summary>
        /// The anonymous object takes its property names from the parameters, so the body keys are
        /// signature and license. Renaming either parameter changes what is sent.
        /// </summary>
        public static bool EndLicenseUpdateAndApply(
            this LegacyWebClient client,
            string signature, 
            string license)
        {
            return client.CreateRequest("lapi/mc/EndLicenseUpdateAndApply")
                .UseAuthorization()
                .Post<bool>(new {signature, license});
        }
    }
}
