// Stand-in server: searches over the stored items, saved searches, and reports rendered from
// what is stored (CSV, plain text, XML or a simple PDF).
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Contracts.Data.Search;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Row = System.Tuple<ElriNor.StandinServer.StoredAsset, Elvetix.Contracts.Data.Asset.AssetHistoryRecord>;

namespace ElriNor.StandinServer
{
    public partial class StandinServer
    {
        void RegisterSearchRoutes()
        {
            var conv = new SearchCriteriaJsonConverter();
            Route("lapi/dc/PerformSearch", c => Reply.Xml(RunSearch(c.Arg<SearchCriteria>("searchCriteria", conv), c.Arg<string>("searchId"))));
            Route("lapi/dc/FindAssets", c => Reply.Xml(RunSearch(c.Arg<SearchCriteria>(conv), null)));
            Route("lapi/dc/CancelSearch", c => Reply.Json(Store.RunningSearches.Remove(c.Arg<string>() ?? "")));
            Route("lapi/dc/GetSavedSearches", c => Reply.Json(Store.SavedSearches.Values.Where(s => s.Owner == c.Session.User.UserName).Select(s => s.Record).ToArray(), conv));
            Route("lapi/dc/UpdateSavedSearch", c =>
            {
                var rec = c.Arg<SearchCriteriaRecord>(conv);
                StoredSearch old;
                if (rec.Id <= 0 || !Store.SavedSearches.TryGetValue(rec.Id, out old) || old.Owner != c.Session.User.UserName) rec.Id = Store.NextId();
                Store.SavedSearches[rec.Id] = new StoredSearch { Owner = c.Session.User.UserName, Record = rec };
                return Reply.Json(rec.Id);
            });
            Route("lapi/dc/DeleteSavedSearch", c =>
            {
                var ids = c.Arg<int[]>() ?? new int[0];
                return Reply.Json(ids.Count(id => Store.SavedSearches.ContainsKey(id) && Store.SavedSearches[id].Owner == c.Session.User.UserName && Store.SavedSearches.Remove(id)) == ids.Length);
            });
            Route("lapi/dc/GetReportNames", c =>
            {
                var t = Store.Table("Reports", "ID:int", "ReportName", "ReportDescription", "ReportType", "ReportArea");
                foreach (var r in Store.Seed.Reports) t.Rows.Add(r.ID, r.ReportName, r.ReportDescription, r.ReportType, r.ReportArea);
                return Reply.Xml(Store.Wrap(t));
            });
            Route("lapi/dc/GetReportParameters", c => Reply.Json(ReportParameters(FindReport(c.Arg<int>("reportId")))));
            Route("lapi/dc/GenerateReportV2", c => GenerateReport(c, c.Json, "ReportId", "StandardParameters", "ReportParameterValues", "ExportFormatType"));
            Route("lapi/dc/GenerateReport", c => GenerateReport(c, c.Json, "reportId", "standardParameters", "reportParameterValues", "exportFormatType"));
            Route("lapi/dc/GetReportFiles", c =>
            {
                var report = FindReport(c.Arg<int>("reportId"));
                var files = report.Query == null ? new ReportFile[0] : new[] { ReportDefinitionFile(report) };
                return Reply.Json(new { StandardReportParameters = c.Json["standardParameters"], ReportFiles = files });
            });
            Route("lapi/dc/RunReportQuery", RunReportQuery);
        }

        // Canonical names of the search fields; the filter and output enums share them by value.
        static readonly Dictionary<int, string> OutputNames = new Dictionary<int, string>
        {
            { 1, "AssetId" }, { 2, "Status" }, { 3, "CurrentDate" }, { 4, "OwnerName" }, { 5, "ExternalCarrier" }, { 6, "CurrentLocation" },
            { 7, "CurrentInternalCarrier" }, { 8, "CurrentClientType" }, { 9, "CurrentClientName" }, { 10, "ParentId" }, { 11, "DestinationId" },
            { 12, "DestinationName" }, { 13, "OwnerId" }, { 14, "CurrentId" }, { 19, "OwnerEmailAddress" }, { 20, "Signature" }, { 21, "Photo" },
            { 70, "FirstScanDate" }, { 80, "ItemVar" }, { 81, "HistVar" }, { 82, "OwnerRecipVar" }, { 90, "OwnerFirstName" }, { 91, "OwnerLastName" },
            { 92, "DestinationFirstName" }, { 93, "DestinationLastName" }, { 94, "DestinationEmailAddress" }, { 95, "DestinationRecipVar" },
            { 99, "OriginalAssetId" }, { 100, "ManifestId" }, { 101, "AssetSourceId" }, { 102, "AssetType" }, { 103, "InsertDate" }, { 104, "ClientId" },
            { 105, "ProfileId" }, { 111, "Attachments" }, { 120, "StatusCategory" }, { 115, "CurrentLocationName" }, { 116, "CurrentLocationId" },
            { 117, "CurrentLocationEmailAddress" }, { 123, "ImageId" },
        };
        static readonly Dictionary<int, string> FilterNames = new Dictionary<int, string>
        {
            { 1, "AssetId" }, { 2, "OwnerName" }, { 3, "Status" }, { 4, "CurrentDate" }, { 5, "ExternalCarrier" }, { 6, "CurrentLocation" },
            { 7, "CurrentInternalCarrier" }, { 8, "CurrentClientType" }, { 9, "CurrentClientName" }, { 10, "ParentId" }, { 11, "DestinationId" },
            { 12, "DestinationName" }, { 13, "OwnerId" }, { 14, "CurrentId" }, { 19, "OwnerEmailAddress" }, { 110, "AhId" }, { 120, "ItemVar" },
            { 121, "HistVar" }, { 122, "OwnerRecipVar" }, { 123, "DestinationRecipVar" }, { 125, "ManifestId" }, { 126, "FirstScanDate" },
            { 127, "ProfileId" }, { 128, "CurrentLocationEmailAddress" }, { 129, "DestinationEmailAddress" }, { 130, "OwnerEmailAddress" },
            { 132, "CurrentLocationId" }, { 133, "CurrentLocationFirstName" }, { 134, "DestinationFirstName" }, { 135, "OwnerFirstName" },
            { 136, "CurrentLocationLastName" }, { 137, "DestinationLastName" }, { 138, "OwnerLastName" }, { 139, "CurrentLocationName" },
            { 140, "StatusCategory" },
        };
        static readonly string[] DefaultColumns = { "AssetId", "Status", "CurrentDate", "OwnerName", "DestinationName", "ExternalCarrier", "CurrentInternalCarrier", "ManifestId" };

        /// <summary>The value of a named field for one item at one history entry.</summary>
        object FieldValue(StoredAsset a, AssetHistoryRecord h, string name, int? varId)
        {
            Func<string, RecipientRecord> recip = Store.FindRecipient;
            switch (name)
            {
                case "AssetId": return a.Record.AssetID;
                case "AhId": return h.AhId;
                case "Status": return h.Status;
                case "StatusCategory": return Rows(Store.Statuses).Where(r => string.Equals((string)r["StatusName"], h.Status, StringComparison.OrdinalIgnoreCase)).Select(r => r["StatusCategory"]).FirstOrDefault();
                case "CurrentDate": return h.Date;
                case "FirstScanDate": return a.History[0].Date;
                case "InsertDate": return a.Record.CurrentDate;
                case "ExternalCarrier": return h.ExternalCarrier;
                case "CurrentInternalCarrier": return h.ElvetixUsername;
                case "CurrentClientType": return h.ProcessType;
                case "CurrentClientName": return h.ClientName;
                case "ClientId": return h.ClientId;
                case "ParentId": return h.ParentID;
                case "OwnerId": return h.OwnerID;
                case "DestinationId": return h.DestinationID;
                case "CurrentId": case "CurrentLocationId": return h.CurrentID;
                case "ManifestId": return h.ManifestID;
                case "OriginalAssetId": return h.OriginalAssetId;
                case "ProfileId": return a.Record.ProfileID;
                case "AssetType": return h.AssetType;
                case "AssetSourceId": return h.AssetSourceId;
                case "Signature": return h.SignatureID;
                case "Photo": case "ImageId": return h.ImageID;
                case "Attachments": return h.Attachments == null ? 0 : h.Attachments.Length;
                case "ItemVar": return varId.HasValue ? a.Record.ItemVars.GetValue(varId.Value) : null;
                case "HistVar": return varId.HasValue ? h.HistoryVars.GetValue(varId.Value) : null;
            }
            // Owner*, Destination* and CurrentLocation* read the recipient the entry names.
            foreach (var prefix in new[] { "Owner", "Destination", "CurrentLocation" })
            {
                if (!name.StartsWith(prefix)) continue;
                var r = recip(prefix == "Owner" ? h.OwnerID : prefix == "Destination" ? h.DestinationID : h.CurrentID);
                if (r == null) return null;
                switch (name.Substring(prefix.Length))
                {
                    case "Name": case "": return r.FullName;
                    case "FirstName": return r.FirstName;
                    case "LastName": return r.LastName;
                    case "EmailAddress": return r.EmailAddress;
                    case "RecipVar": return varId.HasValue && r.RecipVars != null ? r.RecipVars.GetValue(varId.Value) : null;
                }
            }
            return null;
        }

        static string ColumnName(string name, int? varId) { return name + (varId.HasValue && name.EndsWith("Var") ? varId.Value.ToString() : ""); }

        /// <summary>One row per (item, history entry) with the asked-for columns, plus AssetId and AhId.</summary>
        DataTable ItemTable(IEnumerable<Row> rows, SearchOutputField[] fields)
        {
            var cols = new List<Tuple<string, int?>>();
            if (fields != null)
                foreach (var f in fields)
                {
                    string name;
                    if (f != null && OutputNames.TryGetValue((int)f.Field, out name)) cols.Add(Tuple.Create(name, f.VarId));
                }
            if (cols.Count == 0) cols.AddRange(DefaultColumns.Select(n => Tuple.Create(n, (int?)null)));
            foreach (var key in new[] { "AssetId", "AhId" })
                if (!cols.Any(x => x.Item1 == key)) cols.Add(Tuple.Create(key, (int?)null));
            var t = new DataTable("SearchResults");
            foreach (var col in cols)
            {
                var cn = ColumnName(col.Item1, col.Item2);
                if (t.Columns.Contains(cn)) continue;
                var type = col.Item1.EndsWith("Date") ? typeof(DateTime) : col.Item1 == "AhId" || col.Item1 == "Attachments" ? typeof(int) : typeof(string);
                t.Columns.Add(cn, type);
            }
            foreach (var r in rows)
            {
                var dr = t.NewRow();
                foreach (var col in cols)
                {
                    var v = FieldValue(r.Item1, r.Item2, col.Item1, col.Item2);
                    var cn = ColumnName(col.Item1, col.Item2);
                    dr[cn] = v == null ? DBNull.Value : t.Columns[cn].DataType == typeof(string) ? Convert.ToString(v, CultureInfo.InvariantCulture) : v;
                }
                t.Rows.Add(dr);
            }
            return t;
        }

        DataSet RunSearch(SearchCriteria criteria, string searchId)
        {
            if (criteria == null) throw new RequestException(400, "No search criteria.");
            if (searchId != null) Store.RunningSearches.Add(searchId);
            try
            {
                var options = criteria.Options ?? new SearchOptions();
                var rows = options.AssetSearchType == AssetSearchType.HistoricalAll || options.AssetSearchType == AssetSearchType.HistoricalCurrent
                    ? Store.Assets.SelectMany(a => a.History.Select(h => new Row(a, h)))
                    : Store.Assets.Select(a => new Row(a, a.Latest));
                var found = rows.Where(r => Matches(criteria, r.Item1, r.Item2)).OrderByDescending(r => r.Item2.Date).AsEnumerable();
                if (options.StartRowIndex > 1) found = found.Skip(options.StartRowIndex - 1);
                if (options.MaxNumReturnRecords > 0) found = found.Take(options.MaxNumReturnRecords);
                var ds = new DataSet("Search");
                ds.Tables.Add(ItemTable(found, criteria.OutputFields));
                return ds;
            }
            finally
            {
                if (searchId != null) Store.RunningSearches.Remove(searchId);
            }
        }

        bool Matches(SearchCriteria criteria, StoredAsset a, AssetHistoryRecord h)
        {
            Func<string, SearchComparisonType, object, bool> test = (name, cmp, value) =>
                !SearchCriteria.HasValue(value) || Matcher.Compare(FieldValue(a, h, name, null), cmp, value);
            Func<string, bool> like = v => !SearchCriteria.HasValue(v) || Matcher.Compare(a.Record.AssetID, v.IndexOfAny(new[] { '*', '%', '?', '_' }) >= 0 ? SearchComparisonType.Like : SearchComparisonType.Equals, v);

            var adv = criteria as AdvancedSearchCriteria;
            if (adv != null)
                return adv.SearchClauses == null || Matcher.Evaluate(adv.SearchClauses.Select(cl =>
                {
                    string name;
                    var field = cl.Field;
                    bool known = field != null && FilterNames.TryGetValue((int)field.Field, out name);
                    return new Matcher.Term
                    {
                        Op = cl.LogicalOperator, Left = cl.LeftParentheses, Right = cl.RightParentheses,
                        Value = !known || Matcher.Compare(FieldValue(a, h, FilterNames[(int)field.Field], field.VarId), cl.ComparisonType, cl.Value)
                    };
                }));

            var basic = criteria as BasicSearchCriteria;
            if (basic == null) return true;
            if (!like(basic.AssetId)) return false;
            var rt = basic.RecipSearchType;
            Func<string, string, bool> either = (ownerField, destField) =>
                (rt != BasicSearchCriteria.RecipientSearchType.Destination && test(ownerField, SearchComparisonType.Contains, basic.OwnerName == null ? null : basic.OwnerName))
                || (rt != BasicSearchCriteria.RecipientSearchType.Owner && test(destField, SearchComparisonType.Contains, basic.OwnerName));
            if (SearchCriteria.HasValue(basic.OwnerName) && !either("OwnerName", "DestinationName")) return false;
            if (SearchCriteria.HasValue(basic.OwnerId)
                && !((rt != BasicSearchCriteria.RecipientSearchType.Destination && test("OwnerId", SearchComparisonType.Equals, basic.OwnerId))
                    || (rt != BasicSearchCriteria.RecipientSearchType.Owner && test("DestinationId", SearchComparisonType.Equals, basic.OwnerId))))
                return false;

            var gen = criteria as GeneralSearchCriteria;
            if (gen == null) return true;
            if (gen.DateRange != null && (h.Date.ToLocalTime() < gen.DateRange.StartDate || h.Date.ToLocalTime() > gen.DateRange.EndDate)) return false;
            if (gen.FirstScanDateRange != null && (a.History[0].Date.ToLocalTime() < gen.FirstScanDateRange.StartDate || a.History[0].Date.ToLocalTime() > gen.FirstScanDateRange.EndDate)) return false;
            if (SearchCriteria.HasValue(gen.ProfileIDs) && gen.ProfileIDs.Contains(a.Record.ProfileID.ToString()) == gen.InvertProfileSelection) return false;
            if (SearchCriteria.HasValue(gen.Statuses) && gen.Statuses.Contains(h.Status ?? "", StringComparer.OrdinalIgnoreCase) == gen.InvertStatusSelection) return false;
            if (SearchCriteria.HasValue(gen.Carriers) && gen.Carriers.Contains(h.ExternalCarrier ?? "", StringComparer.OrdinalIgnoreCase) == gen.InvertCarrierSelection) return false;
            if (!test("ParentId", SearchComparisonType.Equals, gen.ParentId) || !test("CurrentId", SearchComparisonType.Equals, gen.CurrentId)
                || !test("CurrentLocationName", SearchComparisonType.Contains, gen.CurrentName) || !test("DestinationName", SearchComparisonType.Contains, gen.DestinationName))
                return false;
            Func<string, Dictionary<int, SearchValue>, bool> vars = (name, dict) => dict == null || dict.All(kv =>
                !SearchCriteria.HasValue(kv.Value) || Matcher.Compare(FieldValue(a, h, name, kv.Key), kv.Value.ComparisonType, kv.Value.Value));
            return vars("ItemVar", gen.ItemVars) && vars("HistVar", gen.HistoryVars) && vars("OwnerRecipVar", gen.OwnerRecipVars);
        }

        SeedReport FindReport(int id)
        {
            var r = Store.Seed.Reports.Concat(Store.Seed.BuiltInReports).FirstOrDefault(x => x.ID == id);
            if (r == null) throw new RequestException(404, "No report " + id);
            return r;
        }

        ReportParameterFieldDefinition[] ReportParameters(SeedReport report)
        {
            return report.Parameters.Select(p => new ReportParameterFieldDefinition
            {
                ParameterFieldName = p.Name, PromptText = p.Prompt, ValueType = p.ValueType, AllowNull = true,
                AllowMultipleValues = p.ValidValuesFrom != null,
                ValidValues = p.ValidValuesFrom == "Statuses" ? Rows(Store.Statuses).Select(r => new ReportParameterValue((string)r["StatusName"], (string)r["StatusName"])).ToArray() : null
            }).ToArray();
        }

        /// <summary>
        /// Runs a report over the stored items: the latest entry of each item, or the entries of
        /// one manifest, filtered by the report's parameters (Status, FromDate, ToDate) and by the
        /// standard AssetId/ManifestId parameters, rendered in the asked-for format.
        /// </summary>
        Reply GenerateReport(Call c, JToken body, string idKey, string stdKey, string valuesKey, string formatKey)
        {
            var report = FindReport(body[idKey].Value<int>());
            var format = body[formatKey] == null ? ReportExportFormatType.Default : body[formatKey].ToObject<ReportExportFormatType>();
            var values = (body[valuesKey] ?? new JArray()).ToObject<ReportParameterInputValue[]>() ?? new ReportParameterInputValue[0];
            var std = body[stdKey] as JObject ?? new JObject();
            Func<string, List<string>> param = name =>
            {
                var v = values.FirstOrDefault(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
                if (v != null && v.Values != null) return v.Values.Where(x => !string.IsNullOrEmpty(x)).ToList();
                var s = std.Properties().FirstOrDefault(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));
                if (s == null || s.Value.Type == JTokenType.Null) return new List<string>();
                return s.Value.Type == JTokenType.Array ? s.Value.ToObject<List<string>>() : new List<string> { s.Value.ToString() };
            };
            var manifest = param("ManifestId");
            var rows = manifest.Count > 0
                ? Store.Assets.SelectMany(a => a.History.Where(h => manifest.Contains(h.ManifestID)).Select(h => new Row(a, h)))
                : Store.Assets.Select(a => new Row(a, a.Latest));
            var ids = param("AssetId");
            var statuses = param("Status");
            var from = param("FromDate").Select(DateTime.Parse).FirstOrDefault();
            var to = param("ToDate").Select(DateTime.Parse).FirstOrDefault();
            rows = rows.Where(r => (ids.Count == 0 || ids.Contains(r.Item1.Record.AssetID, StringComparer.OrdinalIgnoreCase))
                && (statuses.Count == 0 || statuses.Contains(r.Item2.Status ?? "", StringComparer.OrdinalIgnoreCase))
                && (from == default(DateTime) || r.Item2.Date.ToLocalTime() >= from.Date)
                && (to == default(DateTime) || r.Item2.Date.ToLocalTime() < to.Date.AddDays(1)));
            var fields = report.Columns.Select(n => new SearchOutputField((SearchOutputFields)OutputNames.First(kv => kv.Value == n).Key)).ToArray();
            var table = ItemTable(rows.OrderBy(r => r.Item2.Date), fields);
            table.Columns.Remove("AhId");
            string ext;
            var title = report.ReportName + " - " + DateTime.Now.ToString("g", CultureInfo.InvariantCulture);
            var data = Render(table, title, format, out ext);
            var file = new ReportFile(report.ReportName, data) { Id = Store.NextId(), Description = report.ReportDescription, Format = format, ReportType = ReportType.SQL };
            return Reply.Json(file);
        }

        static byte[] Render(DataTable t, string title, ReportExportFormatType format, out string ext)
        {
            Func<object, string> text = v => v is DateTime ? ((DateTime)v).ToLocalTime().ToString("yyyy-MM-dd HH:mm") : Convert.ToString(v, CultureInfo.InvariantCulture);
            var names = t.Columns.Cast<DataColumn>().Select(col => col.ColumnName).ToArray();
            var rows = t.Rows.Cast<DataRow>().Select(r => r.ItemArray.Select(text).ToArray()).ToList();
            switch (format)
            {
                case ReportExportFormatType.Csv:
                case ReportExportFormatType.MsExcel:
                case ReportExportFormatType.MsExcelRecord:
                case ReportExportFormatType.MsExcelWorkbook:
                    ext = ".csv";
                    Func<string, string> q = s => s.IndexOfAny(new[] { ',', '"', '\n' }) >= 0 ? "\"" + s.Replace("\"", "\"\"") + "\"" : s;
                    return Encoding.UTF8.GetBytes(string.Join("\r\n", new[] { names }.Concat(rows).Select(r => string.Join(",", r.Select(q)))) + "\r\n");
                case ReportExportFormatType.Xml:
                    ext = ".xml";
                    var sw = new StringWriter();
                    t.WriteXml(sw, XmlWriteMode.IgnoreSchema);
                    return Encoding.UTF8.GetBytes(sw.ToString());
            }
            var widths = names.Select((n, i) => Math.Min(30, rows.Select(r => r[i].Length).Concat(new[] { n.Length }).Max())).ToArray();
            Func<string[], string> line = r => string.Join("  ", r.Select((s, i) => (s.Length > widths[i] ? s.Substring(0, widths[i]) : s).PadRight(widths[i]))).TrimEnd();
            var lines = new List<string> { title, "", line(names), new string('-', widths.Sum() + 2 * (widths.Length - 1)) };
            lines.AddRange(rows.Select(line));
            lines.Add("");
            lines.Add(rows.Count + " row(s)");
            if (format == ReportExportFormatType.Pdf) { ext = ".pdf"; return Pdf(lines); }
            ext = ".txt";
            return Encoding.UTF8.GetBytes(string.Join("\r\n", lines) + "\r\n");
        }

        /// <summary>A plain PDF: the lines in Courier, 60 to a landscape page.</summary>
        static byte[] Pdf(List<string> lines)
        {
            var pages = lines.Select((l, i) => new { l, i }).GroupBy(x => x.i / 60, x => x.l).ToList();
            var objects = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", null, "<< /Type /Font /Subtype /Type1 /BaseFont /Courier >>" };
            var kids = new List<string>();
            foreach (var page in pages)
            {
                var sb = new StringBuilder("BT /F1 8 Tf 30 570 Td 9 TL\n");
                foreach (var l in page)
                    sb.Append("(").Append(Regex.Replace(l, "[^\\x20-\\x7e]", "?").Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") '\n");
                sb.Append("ET");
                objects.Add("<< /Length " + sb.Length + " >>\nstream\n" + sb + "\nendstream");
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 842 595] /Resources << /Font << /F1 3 0 R >> >> /Contents " + objects.Count + " 0 R >>");
                kids.Add(objects.Count + " 0 R");
            }
            objects[1] = "<< /Type /Pages /Kids [" + string.Join(" ", kids) + "] /Count " + kids.Count + " >>";
            var pdf = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            for (int i = 0; i < objects.Count; i++)
            {
                offsets.Add(pdf.Length);
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objects[i]).Append("\nendobj\n");
            }
            var xref = pdf.Length;
            pdf.Append("xref\n0 ").Append(objects.Count + 1).Append("\n0000000000 65535 f \n");
            foreach (var o in offsets) pdf.Append(o.ToString("D10")).Append(" 00000 n \n");
            pdf.Append("trailer\n<< /Size ").Append(objects.Count + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            return Encoding.ASCII.GetBytes(pdf.ToString());
        }

        /// <summary>
        /// A report query: SELECT columns FROM Items|History|Recipients|Statuses|Carriers
        /// [WHERE filter] [ORDER BY columns], the filter in DataTable expression syntax.
        /// </summary>
        Reply RunReportQuery(Call c)
        {
            var query = SqlToFilter(c.Arg<string>("query") ?? "");
            var m = Regex.Match(query, @"^\s*select\s+(?<cols>.+?)\s+from\s+(?<table>\w+)(\s+where\s+(?<where>.+?))?(\s+order\s+by\s+(?<order>.+?))?\s*;?\s*$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (!m.Success) throw new RequestException(400, "The stand-in server runs only SELECT ... FROM Items|History|Recipients|Statuses|Carriers [WHERE ...] [ORDER BY ...].");
            var source = NamedTable(m.Groups["table"].Value);
            var result = source.Clone();
            foreach (var r in source.Select(m.Groups["where"].Success ? m.Groups["where"].Value : "", m.Groups["order"].Success ? m.Groups["order"].Value : "")) result.ImportRow(r);
            var cols = m.Groups["cols"].Value.Trim();
            if (cols != "*") result = result.DefaultView.ToTable("Query", false, cols.Split(',').Select(x => x.Trim()).ToArray());
            return Reply.Xml(Store.Wrap(result));
        }
    }
}
