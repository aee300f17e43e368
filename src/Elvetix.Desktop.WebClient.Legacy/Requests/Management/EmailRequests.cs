/*
 * Extension methods on LegacyWebClient for email handling: reading the queue, the log and the
 * emails waiting to be processed, generating and sending emails, purging, deleting from the
 * outbox, and looking up DNS MX records. Each method creates an authorized request to one lapi/mc
 * endpoint and posts a single argument. Several values are bundled in an anonymous object whose
 * property names come from the parameter names as spelled, so profileID and profileId reach the
 * request under different names. Every method carries ObsoleteAttribute, so every call site
 * produces a compiler warning.
 */
using System;
using System.Data;
using Elvetix.Contracts.Data.Email;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class EmailRequests
    {
        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static void DeleteEmailsFromOutbox(this LegacyWebClient client, int profileID, int[] emailIds)
        {
            client.CreateRequest("lapi/mc/DeleteEmailsFromOutbox")
                .UseAuthorization()
                .Post<Object>(new { profileID, emailIds });
        }
        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static int GenerateEmails(this LegacyWebClient client)
        {
            // null is posted as the argument, so this request carries no caller data.
            return client.CreateRequest("lapi/mc/GenerateEmails")
                .UseAuthorization()
                .Post<int>(null);
        }

        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static byte[] GetEmailLogFile(this LegacyWebClient client, int profileId, string emailLogID)
        {
            // Asks for a byte[] result. The id is passed as a string, next to the profile id.
            return client.CreateRequest("lapi/mc/GetEmailLogFile")
                .UseAuthorization()
                .Post<byte[]>(new { profileId, emailLogID });
        }

        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static EmailLogRecord[] GetEmailLogRecords(this LegacyWebClient client, int profileID, int max)
        {
            return client.CreateRequest("lapi/mc/GetEmailLogRecords")
                .UseAuthorization()
                .Post<EmailLogRecord[]>(new { profileID, max });
        }

        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static DataSet GetEmailQueue(this LegacyWebClient client, int profileID, DateTime? fromDate, DateTime? toDate,
            int? maxNumRecords)
        {
            // Both dates and maxNumRecords are nullable and go into the anonymous object as they
            // are, null included.
            return client.CreateRequest("lapi/mc/GetEmailQueue")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { profileID, fromDate, toDate, maxNumRecords });
        }


        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static DataSet GetEmailsToProcess(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetEmailsToProcess")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static string[] LookupDnsMxRecords(this LegacyWebClient client, string domain)
        {
            // The domain string is the whole payload, and the reply is read as a string array.
            return client.CreateRequest("lapi/mc/LookupDnsMxRecords")
                .UseAuthorization()
                .Post<string[]>(domain);
        }

        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static void ProcessInProcessEmails(this LegacyWebClient client, int profileID, int[] inProcessEmailIds)
        {
            client.CreateRequest("lapi/mc/ProcessInProcessEmails")
                .UseAuthorization()
                .Post<Object>(new { profileID, inProcessEmailIds });
        }

        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static bool PurgeEmailQueue(this LegacyWebClient client, int profileID, bool bPurgeOnlySentEmails)
        {
            // The flag keeps its bPurgeOnlySentEmails spelling as the property name.
            return client.CreateRequest("lapi/mc/PurgeEmailQueue")
                .UseAuthorization()
                .Post<bool>(new { profileID, bPurgeOnlySentEmails });
        }

        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static bool PurgeEmailsToProcess(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/PurgeEmailsToProcess")
                .UseAuthorization()
                .Post<bool>(profileID);
        }

        [Obsolete("Not converted to WebRequest stuff yet.")]
        public static int SendEmails(this LegacyWebClient client, int profileID, int[] emailIds)
        {
            // Returns the int the server replies with for the given email ids.
            return client.CreateRequest("lapi/mc/SendEmails")
                .UseAuthorization()
                .Post<int>(new { profileID, emailIds });
        }
    }
}
