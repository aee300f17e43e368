// Stand-in server state: what seed.json starts with and everything the client stores afterwards.
using Elvetix.Contracts.Data;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Flags;
using Elvetix.Contracts.Data.Labels;
using Elvetix.Contracts.Data.PurchaseOrders;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Contracts.Data.Search;
using Elvetix.Core.Vars;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;

namespace ElriNor.StandinServer
{
    public class SeedUser
    {
        public string UserName;
        public string Password;
        public int GroupUserId;
        public bool IsAdmin;
        public List<string> Roles = new List<string>();
    }

    public class SeedVar
    {
        public int Id;
        public string Name;
        public ElvetixVarValueType ValueType = ElvetixVarValueType.String;
        public int? ValueListId;
        public bool Required;
    }

    public class SeedRecipient
    {
        public string EmpId, FullName, FirstName, LastName, EmailAddress;
        public RecipientType RecipientType;
        public int Status = 1;
        public Dictionary<int, string> RecipVars = new Dictionary<int, string>();
    }

    public class SeedReportParameter
    {
        public string Name, Prompt, ValidValuesFrom;
        public ReportParameterValueType ValueType = ReportParameterValueType.String;
    }

    public class SeedReport
    {
        public int ID;
        public string ReportName, ReportDescription, ReportType, ReportArea, Query;
        public List<string> Columns = new List<string>();
        public List<SeedReportParameter> Parameters = new List<SeedReportParameter>();
    }

    public class Seed
    {
        public ProfileInfo Profile;
        public JObject Server;
        public Dictionary<string, string> Urls = new Dictionary<string, string>();
        public PasswordRequirementsSeed PasswordRequirements = new PasswordRequirementsSeed();
        public List<SeedUser> Users = new List<SeedUser>();
        public List<JObject> Statuses = new List<JObject>();
        public List<JObject> Carriers = new List<JObject>();
        public List<SeedVar> ItemVars = new List<SeedVar>(), HistoryVars = new List<SeedVar>(), RecipVars = new List<SeedVar>();
        public List<JObject> ValueLists = new List<JObject>();
        public List<JObject> HistoryVarValues = new List<JObject>();
        public List<SeedRecipient> Recipients = new List<SeedRecipient>();
        public Dictionary<string, string> ClientSettings = new Dictionary<string, string>();
        public Dictionary<string, string> ProfileSettings = new Dictionary<string, string>();
        public List<SeedReport> Reports = new List<SeedReport>(), BuiltInReports = new List<SeedReport>();
        public List<PurchaseOrderRecord> PurchaseOrders = new List<PurchaseOrderRecord>();
        public Dictionary<string, List<JObject>> AdvancedRelationships = new Dictionary<string, List<JObject>>();
    }

    public class PasswordRequirementsSeed
    {
        public bool CanChangePassword = true;
        public int MinLength, MinRequiredDigits, MinRequiredLetters;
    }

    /// <summary>An item: its record and every history entry, oldest first.</summary>
    public class StoredAsset
    {
        public int Id;
        public AssetRecord Record;
        public List<AssetHistoryRecord> History = new List<AssetHistoryRecord>();
        public AssetHistoryRecord Latest { get { return History[History.Count - 1]; } }
    }

    public class StoredFile
    {
        public string Guid, Name, MimeType, Kind;
        public byte[] Data;
        public List<int> AhIds = new List<int>();
    }

    public class StoredSearch
    {
        public string Owner;
        public SearchCriteriaRecord Record;
    }

    public class SsoRequest
    {
        public string ClientName;
        public SeedUser User;
    }

    public class Store
    {
        public Seed Seed;
        public int ProfileId { get { return Seed.Profile.ProfileID; } }
        public Dictionary<string, Session> Sessions = new Dictionary<string, Session>();
        public List<StoredAsset> Assets = new List<StoredAsset>();
        public List<RecipientRecord> Recipients = new List<RecipientRecord>();
        public Dictionary<int, FlagRecord> Flags = new Dictionary<int, FlagRecord>();
        public Dictionary<int, StoredSearch> SavedSearches = new Dictionary<int, StoredSearch>();
        public Dictionary<int, LabelRecord> Labels = new Dictionary<int, LabelRecord>();
        public Dictionary<string, StoredFile> Files = new Dictionary<string, StoredFile>(StringComparer.OrdinalIgnoreCase);
        public Dictionary<string, PurchaseOrderRecord> PurchaseOrders = new Dictionary<string, PurchaseOrderRecord>(StringComparer.OrdinalIgnoreCase);
        public Dictionary<string, SsoRequest> SsoRequests = new Dictionary<string, SsoRequest>();
        public HashSet<string> RunningSearches = new HashSet<string>();
        public DataTable Statuses, Carriers, ValueListValues, HistoryVarValues, ClientConfig, ProfileConfig, Layouts;
        public DataSet AdvRels;
        int _nextId = 1;

        public int NextId() { return _nextId++; }

        public static Store Load(string seedPath, StandinServer server)
        {
            var s = new Store();
            s.Seed = JsonConvert.DeserializeObject<Seed>(File.ReadAllText(seedPath).Replace("{port}", server.Port.ToString()));
            var pid = s.ProfileId;

            s.Statuses = Table("Statuses", "ID:int", "StatusName", "StatusCategory", "ProfileID:int");
            foreach (var st in s.Seed.Statuses) s.Statuses.Rows.Add((int)st["ID"], (string)st["StatusName"], (string)st["StatusCategory"], pid);
            s.Carriers = Table("Carriers", "CarrierCode", "CarrierName", "Pattern", "ProfileID:int");
            foreach (var c in s.Seed.Carriers) s.Carriers.Rows.Add((string)c["CarrierCode"], (string)c["CarrierName"], (string)c["Pattern"], pid);

            s.ValueListValues = Table("ValueListValues", "ValueListID:int", "DataValue", "DisplayText", "IsLabel:int", "DataValue_INT:int", "DataValue_DATETIME", "DisplayOrder:int", "ProfileID:int");
            foreach (var vl in s.Seed.ValueLists)
            {
                int order = 0;
                foreach (var v in vl["Values"]) s.ValueListValues.Rows.Add((int)vl["ID"], (string)v, (string)v, 0, DBNull.Value, DBNull.Value, order++, pid);
            }
            s.HistoryVarValues = Table("HistoryVarValues", "HistoryVarID:int", "HistoryVarValueName", "ProfileID:int");
            foreach (var hv in s.Seed.HistoryVarValues)
                foreach (var v in hv["Values"]) s.HistoryVarValues.Rows.Add((int)hv["HistoryVarID"], (string)v, pid);

            s.ClientConfig = Table("ClientConfig", "Client_Setting", "Client_Value", "Setting_VarId:int", "ProfileID:int", "ClientName");
            foreach (var kv in s.Seed.ClientSettings) s.ClientConfig.Rows.Add(kv.Key, kv.Value, DBNull.Value, pid, "");
            s.ProfileConfig = Table("ProfileConfig", "Profile_Setting", "Profile_Value", "ProfileID:int");
            foreach (var kv in s.Seed.ProfileSettings) s.ProfileConfig.Rows.Add(kv.Key, kv.Value, pid);

            s.Layouts = Table("ScreenLayouts", "Layout_ID:int", "Layout_Name", "Layout_Description", "Layout_Data:bytes", "Layout_Image:bytes", "Layout_Screen:int", "ProfileID:int");

            s.AdvRels = new DataSet("AdvancedRelationships");
            s.AdvRels.Tables.Add(Table("AdvRelsDesktop", "RelationID:int", "RelationName", "ScreenContext:int", "TriggerType:int", "ProfileID:int"));
            s.AdvRels.Tables.Add(Table("AdvRelTriggerConditions", "ID:int", "RelationID:int", "ConditionType:int", "Misc1", "Misc2", "Misc3", "Misc4", "Misc5"));
            s.AdvRels.Tables.Add(Table("AdvRelActionsDesktop", "ID:int", "RelationID:int", "Priority:int", "ActionType:int", "Misc1", "Misc2", "Misc3", "Misc4", "Misc5", "Condition"));
            foreach (var kv in s.Seed.AdvancedRelationships)
            {
                var table = s.AdvRels.Tables[kv.Key];
                foreach (var row in kv.Value)
                {
                    var dr = table.NewRow();
                    foreach (var p in row.Properties()) dr[p.Name] = ((JValue)p.Value).Value ?? DBNull.Value;
                    table.Rows.Add(dr);
                }
            }

            s.AdvRels.AcceptChanges();
            foreach (var r in s.Seed.Recipients)
            {
                var rec = new RecipientRecord { EmpId = r.EmpId, FullName = r.FullName, FirstName = r.FirstName, LastName = r.LastName, EmailAddress = r.EmailAddress, RecipientType = r.RecipientType, Status = r.Status };
                foreach (var kv in r.RecipVars) rec.RecipVars.SetValue(kv.Key, kv.Value);
                s.Recipients.Add(rec);
            }
            foreach (var po in s.Seed.PurchaseOrders) s.PurchaseOrders[po.PoId] = po;
            return s;
        }

        /// <summary>A table from "Name" or "Name:int|bool|date|bytes" column specs (string by default).</summary>
        public static DataTable Table(string name, params string[] columns)
        {
            var t = new DataTable(name);
            foreach (var spec in columns)
            {
                var parts = spec.Split(':');
                var type = typeof(string);
                if (parts.Length > 1)
                    type = parts[1] == "int" ? typeof(int) : parts[1] == "bool" ? typeof(bool) : parts[1] == "date" ? typeof(DateTime) : typeof(byte[]);
                t.Columns.Add(parts[0], type);
            }
            return t;
        }

        public static DataSet Wrap(DataTable table)
        {
            var ds = new DataSet(table.TableName + "Set");
            ds.Tables.Add(table);
            // Rows go out unchanged, so the client's GetChanges later finds only its own edits.
            ds.AcceptChanges();
            return ds;
        }

        public SeedUser FindUser(string name)
        {
            return Seed.Users.FirstOrDefault(u => string.Equals(u.UserName, name, StringComparison.OrdinalIgnoreCase));
        }

        public StoredAsset FindAsset(string assetId)
        {
            return Assets.FirstOrDefault(a => string.Equals(a.Record.AssetID, assetId, StringComparison.OrdinalIgnoreCase));
        }

        public RecipientRecord FindRecipient(string empId)
        {
            if (string.IsNullOrEmpty(empId)) return null;
            return Recipients.FirstOrDefault(r => string.Equals(r.EmpId, empId, StringComparison.OrdinalIgnoreCase));
        }

        public ElvetixVarDescriptionCollection VarDescriptions(ElvetixVarType type, List<SeedVar> vars)
        {
            var col = new ElvetixVarDescriptionCollection(type);
            foreach (var v in vars)
            {
                var d = new ElvetixVarDescription(type, v.Id, v.Name, true);
                d.ValueType = v.ValueType;
                d.ValueListId = v.ValueListId;
                d.Required = v.Required;
                col.Add(d);
            }
            return col;
        }

        /// <summary>Recipients as the client's table: the RecipientRecord columns plus RecipVar1..10 (and any seeded var above).</summary>
        public DataTable RecipientTable(IEnumerable<RecipientRecord> recipients)
        {
            var t = Table("Recipients", "EmpID", "FullName", "FirstName", "LastName", "EmailAddress", "Dynamic:int", "TimeZone", "Download:int", "Status:int");
            // The client reads RecipVar1..RecipVar10 always (empty where no such var is seeded).
            for (int i = 1; i <= 10; i++) t.Columns.Add("RecipVar" + i, typeof(string));
            foreach (var v in Seed.RecipVars) if (!t.Columns.Contains("RecipVar" + v.Id)) t.Columns.Add("RecipVar" + v.Id, typeof(string));
            foreach (var r in recipients)
            {
                var row = t.NewRow();
                row["EmpID"] = r.EmpId; row["FullName"] = r.FullName; row["FirstName"] = r.FirstName; row["LastName"] = r.LastName;
                row["EmailAddress"] = r.EmailAddress; row["Dynamic"] = (int)r.RecipientType; row["TimeZone"] = r.TimeZone;
                row["Download"] = r.Download; row["Status"] = r.Status;
                if (r.RecipVars != null)
                    foreach (var v in r.RecipVars)
                        if (t.Columns.Contains("RecipVar" + v.ID)) row["RecipVar" + v.ID] = Convert.ToString(v.Value);
                t.Rows.Add(row);
            }
            return t;
        }

        /// <summary>A deep copy through JSON, so what goes out never shares state with the store.</summary>
        public static T Copy<T>(T value)
        {
            return JsonConvert.DeserializeObject<T>(JsonConvert.SerializeObject(value));
        }
    }
}
