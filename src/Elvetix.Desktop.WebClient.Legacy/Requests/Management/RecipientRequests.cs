/*
 * Wraps authorized calls on recipients. They cover adding a recipient with a user and group
 * assignments, filtered and custom views, history, notifications, recipient variables, recipients
 * with their locations, batch import, and a test notification. DataSet reads chain ReceivesXml,
 * and DataSet writes and the import chain SendsXml. Calls with typed results post plain objects.
 * Several calls bundle their arguments into anonymous objects whose property names become the body
 * keys.
 */
using System.Collections.Generic;
using System.Data;
using Elvetix.Contracts.Data.Groups;
using Elvetix.Contracts.Data.Notifications;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Core;
using Elvetix.Core.ConfigurationSets.DesktopCustomRecipientView;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class RecipientRequests
    {
        /// <summary>
        /// The profile ID, the recipient, a new user record and the group IDs go in one body, so
        /// the addition and its group assignments are one request. assignedGroups is sent as given,
        /// including when it is null or empty.
        /// </summary>
        public static AddNewRecipientReturn AddRecipient(this LegacyWebClient client,
            int profileID,
            RecipientRecord recipient, 
            GroupUserRecord newUser,
            int[] assignedGroups)
        {
            return client.CreateRequest("lapi/mc/AddRecipient")
                .UseAuthorization()
                .Post<AddNewRecipientReturn>(new { ProfileID = profileID, Recipient = recipient, NewUser = newUser, AssignedGroups = assignedGroups });
        }

        /// <summary>
        /// The configuration and a string-to-string dictionary are sent under the lowercase keys
        /// properties and queryParameters. The values here are strings, while
        /// GetMobileDeliveryDataPreview takes object values.
        /// </summary>
        public static DataSet GetCustomRepientView(this LegacyWebClient client,
            CustomRecipientViewConfiguration properties,
            Dictionary<string, string> queryParameters)
        {
            return client.CreateRequest("lapi/mc/GetCustomRepientView")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new
                {
                    properties = properties,
                    queryParameters = queryParameters
                });
        }

        /// <summary>
        /// The filter clauses go out as an array under RecipientFilter. The array is not checked
        /// here, so null or empty reaches the server as given.
        /// </summary>
        public static DataSet GetFilteredRecipients(
            this LegacyWebClient client,
            int profileId,
            RecipientFilterClause[] recipientFilter)
        {
            return client.CreateRequest("lapi/mc/GetFilteredRecipients")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { ProfileId = profileId, RecipientFilter = recipientFilter });
        }

        /// <summary>
        /// bIncludeCurrent travels as IncludeCurrent beside RecipientId.
        /// </summary>
        public static DataSet GetRecipientHistory(this LegacyWebClient client, int recipientId, bool bIncludeCurrent)
        {
            return client.CreateRequest("lapi/mc/GetRecipientHistory")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { RecipientId = recipientId, IncludeCurrent = bIncludeCurrent });
        }

        /// <summary>
        /// empID is a string and is sent as EmpID together with the profile ID.
        /// </summary>
        public static DataSet GetRecipientNotifications(this LegacyWebClient client, int profileID, string empID)
        {
            return client.CreateRequest("lapi/mc/GetRecipientNotifications")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(new { ProfileID = profileID, EmpID = empID });
        }

        /// <summary>
        /// Posts the bare profile ID and receives recipients and locations together as one DataSet.
        /// </summary>
        public static DataSet GetRecipientsAndLocations(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetRecipientsAndLocations")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        public static DataSet GetRecipVars(this LegacyWebClient client, int profileID)
        {
            return client.CreateRequest("lapi/mc/GetRecipVars")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileID);
        }

        /// <summary>
        /// The DataTable goes inside an anonymous object with SendsXml chained, along with the
        /// settings, a nullable BatchID and an IsEnd flag. The method returns the call's int. No
        /// state in this class links successive calls, so any batch ID has to come from the caller.
        /// </summary>
        public static int ImportRecipients(this LegacyWebClient client, 
            int? batchId,
            DataTable dtRecipients, 
            RecipientImportSettings recipImportSettings, 
            bool bIsEnd)
        {
            return client.CreateRequest("lapi/mc/ImportRecipients")
                .UseAuthorization()
                .SendsXml()
                .Post<int>(new
                {
                    BatchID = batchId,
                    Recipients = dtRecipients,
                    RecipImportSettings = recipImportSettings,
                    IsEnd = bIsEnd
                });
        }

        /// <summary>
        /// The notification is sent under a lowercase notification key next to the PascalCase
        /// ProfileID. Both keys are written exactly as they appear.
        /// </summary>
        public static bool SendTestRecipientNotification(this LegacyWebClient client, int profileID, RecipientNotification notification)
        {
            return client.CreateRequest("lapi/mc/SendTestRecipientNotification")
                .UseAuthorization()
                .Post<bool>(new { ProfileID = profileID, notification = notification });
        }

        /// <summary>
        /// Like the two update methods after it, this posts the whole DataSet as the body with
        /// SendsXml and returns the call's boolean.
        /// </summary>
        public static bool UpdateRecipientNotifications(this LegacyWebClient client, DataSet dsNotifications)
        {
            return client.CreateRequest("lapi/mc/UpdateRecipientNotifications")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(dsNotifications);
        }

        public static bool UpdateRecipientsAndLocations(this LegacyWebClient client, DataSet ds)
        {
            return client.CreateRequest("lapi/mc/UpdateRecipientsAndLocations")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }

        public static bool UpdateRecipVars(this LegacyWebClient client, DataSet ds)
        {
            return client.CreateRequest("lapi/mc/UpdateRecipVars")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(ds);
        }
    }
}
