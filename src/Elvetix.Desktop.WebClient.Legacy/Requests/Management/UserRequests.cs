/*
 * Gathers the lapi/mc calls for users, groups, passwords and system users in the management
 * console. The group tables travel as DataSets: GetGroups, GetGroupMembers, GetGroupsAccess and
 * GetUsers read them with ReceivesXml, and UpdateGroups and UpdateGroupUsers send edited sets back
 * together in one body with SendsXml. ChangePassword and GetPasswordRequirements repeat the
 * signatures in DesktopClientRequests against lapi/mc, so importing both namespaces makes those
 * calls ambiguous and the class must be named.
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
using Elvetix.Desktop.WebClient.Legacy.Requests;
using Elvetix.Import.Data;
using Elvetix.Import.Data.Steps;
using Newtonsoft.Json;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.Management
{
    public static class UserRequests
    {
        public static int AddGroupUser(this LegacyWebClient client, GroupUserRecord user, int[] memberOfGroups)
        {
            // The new user and the IDs of the groups it joins go in one body. An empty
            // memberOfGroups array is sent as it is, and the int is the server's reply.
            return client
                .CreateRequest("lapi/mc/AddGroupUser")
                .UseAuthorization()
                .Post<int>(new
                {
                    User = user,
                    MemberOfGroups = memberOfGroups,
                });
        }

        public static bool DoesGroupExist(this LegacyWebClient client, string groupName, int profileId)
        {
            // Both existence checks post the name with the profile ID and return the server's
            // bool; no trimming or case folding happens here.
            return client
                .CreateRequest("lapi/mc/DoesGroupExist")
                .UseAuthorization()
                .Post<bool>(new
                {
                    GroupName = groupName,
                    ProfileID = profileId,
                });
        }

        public static bool DoesUserExist(this LegacyWebClient client, string userName, int profileId)
        {
            // Same body shape as DoesGroupExist, with UserName in place of GroupName.
            return client
                .CreateRequest("lapi/mc/DoesUserExist")
                .UseAuthorization()
                .Post<bool>(new
                {
                    UserName = userName,
                    ProfileID = profileId,
                });
        }

        public static DataSet GetGroupMembers(this LegacyWebClient client, int profileId)
        {
            return client
                .CreateRequest("lapi/mc/GetGroupMembers")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static DataSet GetGroups(this LegacyWebClient client, int profileId)
        {
            return client
                .CreateRequest("lapi/mc/GetGroups")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static DataSet GetGroupsAccess(this LegacyWebClient client, int profileId)
        {
            return client
                .CreateRequest("lapi/mc/GetGroupsAccess")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static DataSet GetUsers(this LegacyWebClient client, int profileId)
        {
            return client
                .CreateRequest("lapi/mc/GetUsers")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static bool UpdateGroups(
            this LegacyWebClient client,
            DataSet dsGroups,
            DataSet dsGroupMembers,
            DataSet dsGroupAccess)
        {
            // The three sets go together in one body with SendsXml, wrapped in an anonymous object
            // whose property names become the field names, so renaming one changes what is sent.
            return client
                .CreateRequest("lapi/mc/UpdateGroups")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(new
                {
                    DsGroups = dsGroups,
                    DsGroupMemebers = dsGroupMembers,
                    DsGroupAccess = dsGroupAccess,
                });
        }

        public static bool UpdateGroupUsers(
            this LegacyWebClient client,
            DataSet dsGroupUsers,
            DataSet dsGroupMembers)
        {
            // Same pattern as UpdateGroups with two sets: the group users and their memberships.
            return client
                .CreateRequest("lapi/mc/UpdateGroupUsers")
                .UseAuthorization()
                .SendsXml()
                .Post<bool>(new
                {
                    DsGroupUsers = dsGroupUsers,
                    DsGroupMembers = dsGroupMembers,
                });
        }

        public static ChangePasswordErrorReason ResetPassword(this LegacyWebClient client, int profileId, string username, string newPassword)
        {
            // Returns a ChangePasswordErrorReason from the server rather than a bool; the profile,
            // user name and new password go in one body.
            return client
                .CreateRequest("lapi/mc/ResetPassword")
                .UseAuthorization()
                .Post<ChangePasswordErrorReason>(new
                {
                    ProfileID = profileId,
                    UserName = username,
                    NewPassword = newPassword,
                });
        }

        public static void ResetUserLockout(this LegacyWebClient client, int profileId, int userId)
        {
            // Identifies the user by numeric ID, unlike ResetPassword, which uses the name; the
            // reply is discarded.
            client
                .CreateRequest("lapi/mc/ResetUserLockout")
                .UseAuthorization()
                .Post<object>(new
                {
                    ProfileID = profileId,
                    UserID = userId,
                });
        }

        public static bool ChangePassword(this LegacyWebClient client, string newPassword)
        {
            // Posts the new password alone as the body. No user or profile is named, unlike
            // ResetPassword.
            return client
                .CreateRequest("lapi/mc/ChangePassword")
                .UseAuthorization()
                .Post<bool>(newPassword);
        }

        public static DataSet GetBadPasswords(this LegacyWebClient client, int profileId)
        {
            // Together with UpdateBadPasswords this reads and saves the bad-password list as a
            // DataSet for one profile.
            return client
                .CreateRequest("lapi/mc/GetBadPasswords")
                .UseAuthorization()
                .ReceivesXml()
                .Post<DataSet>(profileId);
        }

        public static PasswordChangeAdditionalData GetPasswordRequirements(this LegacyWebClient client)
        {
            return client
                .CreateRequest("lapi/mc/GetPasswordRequirements")
                .UseAuthorization()
                .Post<PasswordChangeAdditionalData>(null);
        }

        public static void UpdateBadPasswords(this LegacyWebClient client, DataSet ds)
        {
            // Sends the edited DataSet as the whole body with no profile ID and drops the reply.
            client
                .CreateRequest("lapi/mc/UpdateBadPasswords")
                .UseAuthorization()
                .SendsXml()
                .Post<object>(ds);
        }

        public static ElvetixSystemUser[] GetSystemUsers(this LegacyWebClient client)
        {
            // Null body; returns the array the server sends.
            return client
                .CreateRequest("lapi/mc/GetSystemUsers")
                .UseAuthorization()
                .Post<ElvetixSystemUser[]>(null);
        }
 
        public static bool UpdateSystemUsers(this LegacyWebClient client, ElvetixSystemUser[] updatedSystemUsers)
        {
            // The array itself is the body, with no profile ID, and the server's bool is returned.
            return client
                .CreateRequest("lapi/mc/UpdateSystemUsers")
                .UseAuthorization()
                .Post<bool>(updatedSystemUsers);
        }
   }
}
