// Stand-in server: login, session data, recipients, alerts (flags), labels, screen layouts,
// purchase orders, single sign-on and the URL getters of the desktop client.
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.DesktopClient;
using Elvetix.Contracts.Data.Flags;
using Elvetix.Contracts.Data.Labels;
using Elvetix.Contracts.Data.License;
using Elvetix.Contracts.Data.PurchaseOrders;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Contracts.Data.Search;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Data.SystemUsers;
using Elvetix.Contracts.Data.ScreenLayouts;
using Elvetix.Contracts.Security;
using Elvetix.Core.Configuration.Settings;
using Elvetix.Core.Security;
using Elvetix.Core.Vars;
using Elvetix.Desktop.Core.Dtos;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Net;

namespace ElriNor.StandinServer
{
    public partial class StandinServer
    {
        void RegisterRoutes()
        {
            Route("lapi/login/GetServiceInformation", c => Reply.Json(new ServiceInformationDto { AppVersion = (string)Store.Seed.Server["AppVersion"], HostingEnvironment = ServiceInformationDto.ENV_DEV, UseWebApi = true }), true);
            Route("lapi/login/GetServiceVersion", c => Reply.Json(new Version((string)Store.Seed.Server["ServerVersion"])), true);
            Route("lapi/login/GetProfileList", c => Reply.Json(new[] { LoginProfile() }), true);
            Route("lapi/login/GetManagementConsoleLoginProfileList", c => Reply.Json(new[] { Store.Seed.Profile }), true);
            Route("lapi/login/Login", Login);
            Route("lapi/dc/AuthenticateUser", AuthenticateUser);
            Route("lapi/dc/GetPasswordRequirements", c => Reply.Json(PasswordRequirements()));
            Route("lapi/dc/ChangePassword", ChangePassword);
            Route("lapi/dc/GetDesktopClientData", GetDesktopClientData);
            Route("lapi/dc/UpdateClientConfig", UpdateClientConfig);
            Route("lapi/dc/GetWebUrl", c => Reply.Json(Url("Web")));
            Route("lapi/dc/GetWebReportsUrl", c => Reply.Json(Url("WebReports")));
            Route("lapi/dc/GetManagementConsoleClickOnceUrl", c => Reply.Json(Url("ManagementConsole")));
            Route("lapi/dc/AddCustomCarrier", AddCustomCarrier);
            Route("lapi/dc/GetElvetixListValues", GetListValues);
            Route("lapi/dc/GetFilteredRecipients", c => Reply.Xml(Store.Wrap(Store.RecipientTable(FilterRecipients(c.Arg<RecipientFilterClause[]>())))));
            Route("lapi/dc/AddRecipient", AddRecipient);
            Route("lapi/dc/UpdateCustomRecipient", UpdateCustomRecipient);
            Route("lapi/dc/GetCustomRepientViewData", GetCustomRecipientViewData);
            Route("lapi/dc/GetFlags", GetFlags);
            Route("lapi/dc/UpdateFlag", UpdateFlag);
            Route("lapi/dc/GetLabel", c => { LabelRecord l; return Reply.Json(Store.Labels.TryGetValue(c.Arg<int>(), out l) ? l : null); });
            Route("lapi/dc/UpdateLabel", UpdateLabel);
            Route("lapi/dc/GetScreenLayouts", c => Reply.Xml(Store.Wrap(Store.Layouts.Copy())));
            Route("lapi/dc/AddUpdateScreenLayout", AddUpdateScreenLayout);
            Route("lapi/dc/UpdateScreenLayouts", UpdateScreenLayouts);
            Route("lapi/dc/GetAdvancedRelationships", c => Reply.Xml(Store.AdvRels.Copy()));
            Route("lapi/dc/ProcessServerSideAdvRelAction", ProcessServerSideAdvRelAction);
            Route("lapi/dc/GetPurchaseOrder", c => { PurchaseOrderRecord po; return Reply.Json(Store.PurchaseOrders.TryGetValue(c.Arg<string>() ?? "", out po) ? po : null); });
            Route("lapi/dc/UpdatePurchaseOrder", UpdatePurchaseOrder);
            Route("api/sso/initiate", SsoInitiate, true);
            Route("api/sso/signin", SsoSignIn, true);
            Route("api/sso/login", SsoLogin, true);
            RegisterAssetRoutes();
            RegisterSearchRoutes();
        }

        string Url(string key)
        {
            string url;
            return Store.Seed.Urls.TryGetValue(key, out url) ? url : "";
        }

        /// <summary>Roles by the names the client's access function list gives them.</summary>
        string[] RoleNames(SeedUser user)
        {
            ElvetixAccessFunctionDescriptionCollection descriptions = null;
            try { descriptions = SecurityHelper.GetAccessFunctionDescriptions(); }
            catch (Exception) { }
            var names = new List<string>();
            foreach (var role in user.Roles)
            {
                ZenneRixAccessFunctions f;
                var desc = Enum.TryParse(role, out f) && descriptions != null ? descriptions.GetDescriptionById((int)f) : null;
                names.Add(desc != null ? desc.Name : role.ToUpperInvariant());
            }
            return names.ToArray();
        }

        Session NewSession(SeedUser user, string clientName)
        {
            var s = new Session { Id = Guid.NewGuid().ToString("N"), User = user, ClientName = clientName };
            Store.Sessions[s.Id] = s;
            return s;
        }

        ZenneRixUserPrincipal Principal(Session s)
        {
            var identity = new ZenneRixUserIdentity(false, s.User.UserName, Store.ProfileId, s.User.GroupUserId, s.User.IsAdmin,
                IntraSystemUserType.None, IntraAuthenticationStatus.Success, s.Id);
            return new ZenneRixUserPrincipal(identity, RoleNames(s.User));
        }

        Reply AuthenticateUser(Call c)
        {
            var info = c.Arg<ZenneRixClientInfo>();
            var s = NewSession(c.Session.User, c.Header("X-BRIVOBEX-ClientName"));
            Log.WriteLine("Session {0} for {1} ({2}, client type {3})", s.Id, s.User.UserName, s.ClientName, info == null ? "-" : info.ClientType.ToString());
            return Reply.Json(Principal(s));
        }

        Reply Login(Call c)
        {
            var s = c.Session.Id != null ? c.Session : NewSession(c.Session.User, c.Header("X-BRIVOBEX-ClientName"));
            return Reply.Json(new LoginResultDto { SessionId = s.Id, Expires = DateTime.UtcNow.AddHours(12), Username = s.User.UserName, ProfileId = Store.ProfileId, Roles = RoleNames(s.User), UserType = s.User.IsAdmin ? "Admin" : "User" });
        }

        PasswordChangeAdditionalData PasswordRequirements()
        {
            var p = Store.Seed.PasswordRequirements;
            return new PasswordChangeAdditionalData { CanChangePassword = p.CanChangePassword, MinLength = p.MinLength, MinRequiredDigits = p.MinRequiredDigits, MinRequiredLetters = p.MinRequiredLetters, DenyPasswordContainUsername = true };
        }

        Reply ChangePassword(Call c)
        {
            var newPassword = c.Arg<string>();
            var reqs = PasswordRequirements();
            if (!reqs.CanChangePassword) throw new RequestException(403, "This user cannot change the password.", (int)IntraAuthenticationStatus.ChangePasswordNotAllowed);
            var failure = reqs.CheckRequirements(newPassword);
            if (failure != Elvetix.Contracts.Data.Groups.PasswordRequirementsFailureReasons.NoError
                || newPassword.IndexOf(c.Session.User.UserName, StringComparison.OrdinalIgnoreCase) >= 0)
                return Reply.Json(false);
            c.Session.User.Password = newPassword;
            return Reply.Json(true);
        }

        Reply GetDesktopClientData(Call c)
        {
            var parts = c.Arg<ElriNorDataParts>();
            var d = new ElriNorData();
            var seed = Store.Seed;
            Func<ElriNorDataParts, bool> has = p => (parts & p) == p;
            if (has(ElriNorDataParts.ServerInfo))
                d.ServerInfo = new ZenneRixServerInformation((string)seed.Server["DatabaseName"], (string)seed.Server["DatabaseServer"], (string)seed.Server["ServerVersion"], (string)seed.Server["EmailVersion"]) { MaxUploadMessageSize = 20 * 1024 * 1024 };
            if (has(ElriNorDataParts.ClientConfig)) d.ClientConfig = Store.Wrap(ClientConfigFor(c.Session.ClientName));
            if (has(ElriNorDataParts.ProfileConfig)) d.ProfileConfig = Store.Wrap(Store.ProfileConfig.Copy());
            // An evaluation licence and no enterprise edition: nothing here opens what those hide.
            if (has(ElriNorDataParts.LicenseAuthInfo)) d.LicenseAuthInfo = new LicenseInfo { IsEvaluationLicense = true };
            d.CustomVersion = CustomVersion.Default;
            if (has(ElriNorDataParts.ItemVars)) d.ItemVars = Store.VarDescriptions(ElvetixVarType.ItemVar, seed.ItemVars);
            if (has(ElriNorDataParts.HistoryVars)) d.HistoryVars = Store.VarDescriptions(ElvetixVarType.HistoryVar, seed.HistoryVars);
            if (has(ElriNorDataParts.RecipVars)) d.RecipVars = Store.VarDescriptions(ElvetixVarType.RecipVar, seed.RecipVars);
            if (has(ElriNorDataParts.ItemVarValues))
            {
                d.ValueLists = seed.ValueLists.Select(v => new ValueListDescription { ID = (int)v["ID"], Name = (string)v["Name"], ValueType = ElvetixVarValueType.String }).ToArray();
                d.ValueListValues = Store.Wrap(Store.ValueListValues.Copy());
            }
            if (has(ElriNorDataParts.HistoryVarValues)) d.HistoryVarValues = Store.Wrap(Store.HistoryVarValues.Copy());
            if (has(ElriNorDataParts.Statuses)) d.Statuses = Store.Wrap(Store.Statuses.Copy());
            if (has(ElriNorDataParts.Recipients)) d.Recipients = Store.Wrap(Store.RecipientTable(Store.Recipients.Where(r => r.Status == 1)));
            if (has(ElriNorDataParts.CarrierList)) d.CarrierList = Store.Wrap(Store.Carriers.Copy());
            if (has(ElriNorDataParts.LabelNames))
            {
                var t = Store.Table("Labels", "Label_ID:int", "Label_Name", "Label_Description");
                foreach (var l in Store.Labels.Values) t.Rows.Add(l.Id, l.Name, l.Description);
                d.LabelNames = Store.Wrap(t);
            }
            if (has(ElriNorDataParts.AdvancedRelationships)) d.AdvancedRelationships = Store.AdvRels.Copy();
            if (has(ElriNorDataParts.ScreenLayoutNames)) d.ScreenLayoutNames = Store.Wrap(Store.Layouts.Copy());
            if (parts == ElriNorDataParts.All)
            {
                var t = Store.Table("Reports", "ID:int", "ReportName", "ReportDescription", "ReportType", "ReportArea");
                foreach (var r in seed.Reports) t.Rows.Add(r.ID, r.ReportName, r.ReportDescription, r.ReportType, r.ReportArea);
                d.ReportNames = Store.Wrap(t);
            }
            return Reply.Xml(d);
        }

        /// <summary>The profile's defaults (client name "") overlaid with what this client saved.</summary>
        DataTable ClientConfigFor(string clientName)
        {
            var t = Store.Table("ClientConfig", "Client_Setting", "Client_Value", "Setting_VarId:int", "ProfileID:int");
            var rows = Store.ClientConfig.Rows.Cast<DataRow>();
            foreach (var r in rows.Where(r => (string)r["ClientName"] == (clientName ?? ""))
                .Concat(rows.Where(r => (string)r["ClientName"] == "")))
            {
                var dup = t.Rows.Cast<DataRow>().Any(x => (string)x["Client_Setting"] == (string)r["Client_Setting"] && Equals(x["Setting_VarId"], r["Setting_VarId"]));
                if (!dup) t.Rows.Add(r["Client_Setting"], r["Client_Value"], r["Setting_VarId"], r["ProfileID"]);
            }
            t.AcceptChanges();
            return t;
        }

        Reply UpdateClientConfig(Call c)
        {
            var ds = c.Xml<DataSet>();
            var clientName = c.Session.ClientName ?? "";
            foreach (DataRow r in ds.Tables[0].Rows)
            {
                var version = r.RowState == DataRowState.Deleted ? DataRowVersion.Original : DataRowVersion.Current;
                var key = Convert.ToString(r["Client_Setting", version]);
                var varId = ds.Tables[0].Columns.Contains("Setting_VarId") ? r["Setting_VarId", version] : DBNull.Value;
                var match = Store.ClientConfig.Rows.Cast<DataRow>().FirstOrDefault(x => (string)x["ClientName"] == clientName
                    && (string)x["Client_Setting"] == key && Equals(x["Setting_VarId"], varId));
                if (r.RowState == DataRowState.Deleted)
                {
                    if (match != null) Store.ClientConfig.Rows.Remove(match);
                    continue;
                }
                if (match == null) match = Store.ClientConfig.Rows.Add(key, null, varId, Store.ProfileId, clientName);
                match["Client_Value"] = r["Client_Value"];
            }
            return Reply.Json(true);
        }

        Reply AddCustomCarrier(Call c)
        {
            var code = c.Arg<string>("carrierCode");
            var name = c.Arg<string>("carrierName");
            if (string.IsNullOrEmpty(code) || string.IsNullOrEmpty(name)
                || Store.Carriers.Rows.Cast<DataRow>().Any(r => string.Equals((string)r["CarrierName"], name, StringComparison.OrdinalIgnoreCase)))
                return Reply.Json(false);
            Store.Carriers.Rows.Add(code, name, null, Store.ProfileId);
            return Reply.Json(true);
        }

        Reply GetListValues(Call c)
        {
            var type = c.Arg<IntraValueListType>("listType");
            var param = c.Arg<string>("paramValue");
            IEnumerable<IntraValueListItem> items;
            var seed = Store.Seed;
            switch (type)
            {
                case IntraValueListType.ItemVars: items = seed.ItemVars.Select(v => new IntraValueListItem(v.Id, v.Name)); break;
                case IntraValueListType.HistoryVars: items = seed.HistoryVars.Select(v => new IntraValueListItem(v.Id, v.Name)); break;
                case IntraValueListType.Statuses: items = Rows(Store.Statuses).Select(r => new IntraValueListItem(r["StatusName"], (string)r["StatusName"])); break;
                case IntraValueListType.StatusesIdValue: items = Rows(Store.Statuses).Select(r => new IntraValueListItem(r["ID"], (string)r["StatusName"])); break;
                case IntraValueListType.ExternalCarrierNames: items = Rows(Store.Carriers).Select(r => new IntraValueListItem(r["CarrierCode"], (string)r["CarrierName"])); break;
                case IntraValueListType.DesktopLabels: items = Store.Labels.Values.Select(l => new IntraValueListItem(l.Id, l.Name)); break;
                case IntraValueListType.ScreenLayouts: items = Rows(Store.Layouts).Select(r => new IntraValueListItem(r["Layout_ID"], (string)r["Layout_Name"])); break;
                case IntraValueListType.Reports: items = seed.Reports.Select(r => new IntraValueListItem(r.ID, r.ReportName)); break;
                case IntraValueListType.Usernames: items = seed.Users.Select(u => new IntraValueListItem(u.UserName, u.UserName)); break;
                case IntraValueListType.ProfileList: items = new[] { new IntraValueListItem(seed.Profile.ProfileID, seed.Profile.Name) }; break;
                case IntraValueListType.ValueList:
                case IntraValueListType.ItemVarValues:
                    int listId;
                    int.TryParse(param, out listId);
                    if (type == IntraValueListType.ItemVarValues) listId = seed.ItemVars.Where(v => v.Id == listId).Select(v => v.ValueListId ?? 0).FirstOrDefault();
                    items = Rows(Store.ValueListValues).Where(r => (int)r["ValueListID"] == listId).Select(r => new IntraValueListItem(r["DataValue"], (string)r["DisplayText"]));
                    break;
                case IntraValueListType.HistoryVarValues:
                    items = Rows(Store.HistoryVarValues).Where(r => Convert.ToString(r["HistoryVarID"]) == param).Select(r => new IntraValueListItem(r["HistoryVarValueName"], (string)r["HistoryVarValueName"]));
                    break;
                default: throw new RequestException(400, "The stand-in server keeps no list of type " + type);
            }
            return Reply.Json(items.ToArray());
        }

        static IEnumerable<DataRow> Rows(DataTable t) { return t.Rows.Cast<DataRow>(); }

        /// <summary>Recipients matching the clauses (fields as RecipientFilterField, grouping as given).</summary>
        List<RecipientRecord> FilterRecipients(RecipientFilterClause[] clauses)
        {
            if (clauses == null || clauses.Length == 0) return Store.Recipients.ToList();
            return Store.Recipients.Where(r => Matcher.Evaluate(clauses.Select(cl => new Matcher.Term
            {
                Op = cl.LogicalOperator,
                Left = cl.HasLeftParenthesis,
                Right = cl.HasRightParenthesis,
                // Special (sent with every lazy-load lookup) marks the request, it names no recipient field.
                Value = cl.Field == RecipientFilterField.Special || Matcher.Compare(RecipientField(r, cl.Field), cl.ComparisonType, cl.FilterValue)
            }))).ToList();
        }

        static object RecipientField(RecipientRecord r, RecipientFilterField field)
        {
            switch (field)
            {
                case RecipientFilterField.Fullname: return r.FullName;
                case RecipientFilterField.EmailAddress: return r.EmailAddress;
                case RecipientFilterField.RecipientType: return (int)r.RecipientType;
                case RecipientFilterField.EmpID: return r.EmpId;
                case RecipientFilterField.Enabled: return r.Status;
                case RecipientFilterField.FirstName: return r.FirstName;
                case RecipientFilterField.LastName: return r.LastName;
                default:
                    if (field >= RecipientFilterField.RecipVar1 && field <= RecipientFilterField.RecipVar10)
                        return r.RecipVars == null ? null : r.RecipVars.GetValue(field - RecipientFilterField.RecipVar1 + 1);
                    return null;
            }
        }

        Reply AddRecipient(Call c)
        {
            var rec = c.Arg<RecipientRecord>();
            if (rec != null && string.IsNullOrEmpty(rec.FullName)) rec.FullName = ((rec.FirstName ?? "") + " " + (rec.LastName ?? "")).Trim();
            if (rec == null || string.IsNullOrEmpty(rec.FullName)) throw new RequestException(400, "A recipient needs a name.");
            if (string.IsNullOrEmpty(rec.EmpId))
            {
                int n = Store.Recipients.Count + 1;
                while (Store.FindRecipient("R" + n.ToString("D5")) != null) n++;
                rec.EmpId = "R" + n.ToString("D5");
            }
            if (Store.FindRecipient(rec.EmpId) != null) throw new RequestException(409, "A recipient with the ID '" + rec.EmpId + "' already exists.");
            if (rec.RecipVars == null) rec.RecipVars = new ElvetixVarValueCollection();
            Store.Recipients.Add(rec);
            return Reply.Json(new AddNewRecipientReturn { RecipientID = Store.Recipients.Count, Recipient = rec, GroupUserID = 0 });
        }

        Reply UpdateCustomRecipient(Call c)
        {
            var rec = c.Arg<RecipientRecord>();
            var old = rec == null ? null : Store.FindRecipient(rec.EmpId);
            if (old == null) return Reply.Json(false);
            if (rec.RecipVars == null) rec.RecipVars = new ElvetixVarValueCollection();
            Store.Recipients[Store.Recipients.IndexOf(old)] = rec;
            return Reply.Json(true);
        }

        /// <summary>The recipient table filtered by column = value pairs (a view of the recipients).</summary>
        Reply GetCustomRecipientViewData(Call c)
        {
            var query = c.Arg<Dictionary<string, string>>("queryParameters") ?? new Dictionary<string, string>();
            var table = Store.RecipientTable(Store.Recipients);
            foreach (var row in Rows(table).ToList())
                if (query.Any(q => !table.Columns.Contains(q.Key) || !string.Equals(Convert.ToString(row[q.Key]), q.Value, StringComparison.OrdinalIgnoreCase)))
                    table.Rows.Remove(row);
            return Reply.Xml(Store.Wrap(table));
        }

        Reply GetFlags(Call c)
        {
            var type = c.Arg<FlagType>("FlagType");
            var refId = c.Arg<string>("RefID");
            var t = Store.Table("Flags", "ID:int", "FlagType:int", "FlagRefID", "FlagDescription", "FlagActive:bool", "FlagAdder", "FlagStartDate:date", "FlagEndDate:date");
            foreach (var f in Store.Flags.Values.Where(f => f.FlagType == type && (string.IsNullOrEmpty(refId) || string.Equals(f.RefId, refId, StringComparison.OrdinalIgnoreCase))))
                t.Rows.Add(f.Id, (int)f.FlagType, f.RefId, f.Description, f.IsActive, f.Owner, f.StartDate, f.EndDate);
            return Reply.Xml(Store.Wrap(t));
        }

        Reply UpdateFlag(Call c)
        {
            var op = c.Arg<FlagOperation>("FlagOp");
            var flag = c.Arg<FlagRecord>("Flag");
            FlagRecord stored;
            switch (op)
            {
                case FlagOperation.AddOrUpdate:
                    if (flag.IsNewFlag) flag.Id = Store.NextId();
                    if (string.IsNullOrEmpty(flag.Owner)) flag.Owner = c.Session.User.UserName;
                    Store.Flags[flag.Id] = flag;
                    return Reply.Json(flag.Id);
                case FlagOperation.Delete:
                    return Reply.Json(Store.Flags.Remove(flag.Id) ? flag.Id : 0);
                case FlagOperation.Expire:
                    if (!Store.Flags.TryGetValue(flag.Id, out stored)) return Reply.Json(0);
                    stored.IsActive = false;
                    stored.EndDate = DateTime.Now;
                    return Reply.Json(stored.Id);
                default:
                    throw new RequestException(400, "Unknown flag operation " + op);
            }
        }

        /// <summary>Active flags on an item, as ProcessNewAsset hands them to the manifest.</summary>
        public FlagRecord[] CurrentFlags(FlagType type, string refId)
        {
            return Store.Flags.Values.Where(f => f.FlagType == type && f.IsCurrent && string.Equals(f.RefId, refId, StringComparison.OrdinalIgnoreCase)).ToArray();
        }

        Reply UpdateLabel(Call c)
        {
            var label = c.Arg<LabelRecord>();
            if (label.Id <= 0)
            {
                var same = Store.Labels.Values.FirstOrDefault(l => string.Equals(l.Name, label.Name, StringComparison.OrdinalIgnoreCase));
                label.Id = same != null ? same.Id : Store.NextId();
            }
            Store.Labels[label.Id] = label;
            return Reply.Json(label.Id);
        }

        Reply AddUpdateScreenLayout(Call c)
        {
            var id = c.Arg<int?>("layoutId");
            var info = c.Arg<ScreenLayoutRecord>("screenLayoutInfo");
            var row = id.HasValue ? Rows(Store.Layouts).FirstOrDefault(r => (int)r["Layout_ID"] == id.Value) : null;
            if (row == null)
            {
                row = Store.Layouts.NewRow();
                row["Layout_ID"] = Store.NextId();
                row["ProfileID"] = Store.ProfileId;
                Store.Layouts.Rows.Add(row);
            }
            row["Layout_Name"] = info.Name;
            row["Layout_Description"] = (object)info.Description ?? DBNull.Value;
            row["Layout_Data"] = (object)info.LayoutData ?? DBNull.Value;
            row["Layout_Image"] = (object)info.LayoutImage ?? DBNull.Value;
            row["Layout_Screen"] = info.LayoutType;
            return Reply.Json((int)row["Layout_ID"]);
        }

        /// <summary>The client sends its changed layout rows; deleted ones are removed here.</summary>
        Reply UpdateScreenLayouts(Call c)
        {
            var ds = c.Xml<DataSet>();
            foreach (DataRow r in ds.Tables[0].Rows)
            {
                var version = r.RowState == DataRowState.Deleted ? DataRowVersion.Original : DataRowVersion.Current;
                var id = Convert.ToInt32(r["Layout_ID", version]);
                var row = Rows(Store.Layouts).FirstOrDefault(x => (int)x["Layout_ID"] == id);
                if (r.RowState == DataRowState.Deleted)
                {
                    if (row != null) Store.Layouts.Rows.Remove(row);
                    continue;
                }
                if (row == null)
                {
                    row = Store.Layouts.NewRow();
                    row["Layout_ID"] = Store.NextId();
                    row["ProfileID"] = Store.ProfileId;
                    Store.Layouts.Rows.Add(row);
                }
                foreach (var col in new[] { "Layout_Name", "Layout_Description", "Layout_Data", "Layout_Image", "Layout_Screen" })
                    if (ds.Tables[0].Columns.Contains(col)) row[col] = r[col];
            }
            return Reply.Empty();
        }

        /// <summary>
        /// A server-side action of an advanced relationship: its Misc1 names a table of this server
        /// (Recipients, Statuses, Carriers, Items) and Misc2 a row filter whose {Name} tokens take the
        /// values the client sends; the matching rows come back.
        /// </summary>
        Reply ProcessServerSideAdvRelAction(Call c)
        {
            var actionId = c.Arg<int>("ActionID");
            var values = c.Arg<Dictionary<string, string>>("HshVarValues") ?? new Dictionary<string, string>();
            var action = Rows(Store.AdvRels.Tables["AdvRelActionsDesktop"]).FirstOrDefault(r => (int)r["ID"] == actionId);
            if (action == null) throw new RequestException(404, "No advanced relationship action " + actionId);
            var table = NamedTable(Convert.ToString(action["Misc1"]));
            var filter = Convert.ToString(action["Misc2"]);
            foreach (var kv in values) filter = filter.Replace("{" + kv.Key + "}", (kv.Value ?? "").Replace("'", "''"));
            var result = table.Clone();
            foreach (var r in table.Select(filter)) result.ImportRow(r);
            return Reply.Xml(Store.Wrap(result));
        }

        public DataTable NamedTable(string name)
        {
            switch ((name ?? "").ToLowerInvariant())
            {
                case "recipients": return Store.RecipientTable(Store.Recipients);
                case "statuses": return Store.Statuses.Copy();
                case "carriers": return Store.Carriers.Copy();
                case "items": case "assets": return ItemTable(Store.Assets.Select(a => Tuple.Create(a, a.Latest)), null);
                case "history": return ItemTable(Store.Assets.SelectMany(a => a.History.Select(h => Tuple.Create(a, h))), null);
                default: throw new RequestException(400, "No such table: " + name);
            }
        }

        Reply UpdatePurchaseOrder(Call c)
        {
            var lines = c.Arg<LineItemReceivedRecord[]>() ?? new LineItemReceivedRecord[0];
            foreach (var line in lines)
            {
                PurchaseOrderRecord po;
                if (!Store.PurchaseOrders.TryGetValue(line.PoId ?? "", out po)) return Reply.Json(false);
                var item = po.LineItems == null ? null : po.LineItems.FirstOrDefault(l => l.LineNumber == line.LineNumber);
                if (item == null) return Reply.Json(false);
                item.Received = (item.Received ?? new LineItemReceivedRecord[0]).Concat(new[] { line }).ToArray();
            }
            return Reply.Json(true);
        }

        /// <summary>The profile as both ProfileInfo and LoginProfileDto read it: the login method and SSO browser come from the profile settings.</summary>
        Newtonsoft.Json.Linq.JObject LoginProfile()
        {
            var profile = Newtonsoft.Json.Linq.JObject.FromObject(Store.Seed.Profile);
            string method, browser;
            if (Store.Seed.ProfileSettings.TryGetValue("DesktopClient.Login.Method", out method)) profile["LoginMethod"] = int.Parse(method);
            if (Store.Seed.ProfileSettings.TryGetValue("DesktopClient.Login.Delegated.BrowserType", out browser)) profile["DelegatedSsoBrowserType"] = int.Parse(browser);
            return profile;
        }
        Reply SsoInitiate(Call c)
        {
            var p = c.Arg<InitiateSsoParametersDto>();
            var id = Guid.NewGuid().ToString("N");
            Store.SsoRequests[id] = new SsoRequest { ClientName = p == null ? null : p.ClientName };
            Log.WriteLine("SSO sign-in page: " + BaseUrl + "api/sso/signin/?requestId=" + id);
            return Reply.Json(new InitiateSsoResultDto { RequestId = id, SignInUrl = BaseUrl + "api/sso/signin/?requestId=" + id });
        }

        /// <summary>The sign-in page the browser opens; posting it completes the request.</summary>
        Reply SsoSignIn(Call c)
        {
            var id = c.Request.QueryString["requestId"] ?? "";
            SsoRequest req;
            if (!Store.SsoRequests.TryGetValue(id, out req)) return Reply.Html("<p>Unknown sign-in request.</p>");
            string message = "";
            if (c.Request.HttpMethod == "POST")
            {
                var form = System.Web.HttpUtility.ParseQueryString(c.BodyText);
                var user = Store.FindUser(form["user"]);
                if (user != null && user.Password == form["password"])
                {
                    req.User = user;
                    return Reply.Html("<p>Signed in. You can close this window.</p>");
                }
                message = "<p>Invalid Username or password</p>";
            }
            return Reply.Html("<html><body><h3>" + WebUtility.HtmlEncode(Store.Seed.Profile.Name) + " sign-in</h3>" + message
                + "<form method='post'>User <input name='user'/> Password <input name='password' type='password'/> <input type='submit' value='Sign in'/></form></body></html>");
        }

        Reply SsoLogin(Call c)
        {
            var id = c.Request.QueryString["requestId"] ?? "";
            SsoRequest req;
            if (!Store.SsoRequests.TryGetValue(id, out req)) throw new RequestException(401, "Unknown sign-in request.");
            if (req.User == null) return new Reply { Status = 469, Body = System.Text.Encoding.UTF8.GetBytes("\"Waiting for the user to sign in.\"") };
            Store.SsoRequests.Remove(id);
            return Reply.Json(Principal(NewSession(req.User, req.ClientName)));
        }
    }
}
