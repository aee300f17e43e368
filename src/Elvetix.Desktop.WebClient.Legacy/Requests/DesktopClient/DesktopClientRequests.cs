/*
 * Three lapi/dc calls used by the desktop client: authenticate, change the current password and
 * fetch the password rules. Each is an extension method on LegacyWebClient that posts through
 * UseAuthorization and returns the reply typed by Post<T>. UserRequests has ChangePassword and
 * GetPasswordRequirements with the same signatures against lapi/mc, so code that imports both
 * namespaces gets an ambiguous call and must name the class.
 */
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
using Newtonsoft.Json;
using Elvetix.Desktop.WebClient.Legacy.Requests;

namespace Elvetix.Desktop.WebClient.Legacy.Requests.DesktopClient
{
    public static class DesktopClientRequests
    {
        public static ZenneRixUserPrincipal AuthenticateUser(this LegacyWebClient client, ZenneRixClientInfo clientInfo)
        {
            // The client info is the whole body, and the returned principal is whatever Post
            // deserializes, with no null check here.
            return client.CreateRequest("lapi/dc/AuthenticateUser")
                .UseAuthorization()
                .Post<ZenneRixUserPrincipal>(clientInfo);
        }

        public static bool ChangePassword(this LegacyWebClient client, string newPassword)
        {
            // The new password is posted as the whole body, not wrapped in an object; the bool is
            // the server's answer.
            return client.CreateRequest("lapi/dc/ChangePassword")
                .UseAuthorization()
                .Post<bool>(newPassword);
        }

        public static PasswordChangeAdditionalData GetPasswordRequirements(this LegacyWebClient client)
        {
            // Posts a null body and returns the rules object exactly as the server sends it.
            return client.CreateRequest("lapi/dc/GetPasswordRequirements")
                .UseAuthorization()
                .Post<PasswordChangeAdditionalData>(null);
        }
    }
}
