// Stand-in server: items (assets) and their history, files and images, external carriers.
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Carrier;
using Elvetix.Contracts.Data.Flags;
using Elvetix.Desktop.Core.Dtos;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;

namespace ElriNor.StandinServer
{
    public partial class StandinServer
    {
        void RegisterAssetRoutes()
        {
            Route("lapi/dc/ProcessNewAsset", ProcessNewAsset);
            Route("lapi/dc/AfterSubmitManifest", AfterSubmitManifest);
            Route("lapi/dc/ProcessExternalCarrier", c => Reply.Json(MatchCarrier(c.Arg<ProcessExternalCarrierInput>().AssetId)));
            Route("lapi/dc/GetExistingAsset", c =>
            {
                var a = Store.FindAsset(c.Arg<string>("AssetID"));
                return Reply.Json(a == null ? null : Out(a, a.Latest, c.Arg<int>("MaxNumHistoryRecords")));
            });
            Route("lapi/dc/GetAssetsByHistoryId", c => Reply.Json((c.Arg<int[]>() ?? new int[0]).Select(FindHistory).Where(x => x != null).Select(x => Out(x.Item1, x.Item2, 0, x.Item2)).ToArray()));
            Route("lapi/dc/GetAssetChildItems", c =>
            {
                var parent = c.Arg<string>();
                return Reply.Xml(Store.Wrap(ItemTable(Store.Assets.Where(a => string.Equals(a.Latest.ParentID, parent, StringComparison.OrdinalIgnoreCase)).Select(a => Tuple.Create(a, a.Latest)), null)));
            });
            Route("lapi/dc/UpdateAsset", c => Reply.Json(SaveAsset(c, c.Arg<AssetRecord>(), null)));
            Route("lapi/dc/UpdateAsset2", c => { var d = c.Arg<UpdateAssetData>(); return Reply.Json(SaveAsset(c, d.Asset, d.DeleteItemVars)); });
            Route("lapi/dc/BulkUpdateStatuses", BulkUpdateStatuses);
            Route("lapi/dc/DeleteAssets", c => Reply.Json(Store.Assets.RemoveAll(a => (c.Arg<string[]>() ?? new string[0]).Contains(a.Record.AssetID, StringComparer.OrdinalIgnoreCase))));
            Route("lapi/dc/UploadAssetFiles", UploadAssetFiles);
            Route("lapi/dc/GetImageData", GetImageData);
            Route("api/AssetDetails", AssetDetails);
            Route("api/AssetFiles", UploadFile);
            Route("api/AssetFiles/ImageLinks", ImageLinks);
            // The links the server hands out are fetched as they are (ImageDownloader sends no credentials): the file's guid is the key.
            Route("api/AssetFiles/Download", Download, true);
        }

        string UniqueAssetId()
        {
            string id;
            do { id = "EN" + DateTime.Now.ToString("yyMMddHHmmss") + Store.NextId().ToString("D4"); } while (Store.FindAsset(id) != null);
            return id;
        }

        /// <summary>
        /// Takes an item into the manifest: finds or creates it and opens a history entry for this
        /// manifest, which UpdateAsset later fills in. Existing items carry their last state on.
        /// </summary>
        Reply ProcessNewAsset(Call c)
        {
            var input = c.Arg<ProcessAssetInput>();
            var id = (input.AssetId ?? "").Trim();
            if (input.GenerateUniqueAssetId || id.Length == 0) id = UniqueAssetId();
            var carrier = input.ProcessExtCarrier ? MatchCarrier(id) : null;
            if (carrier != null && carrier.Processed) id = carrier.ProcessedAssetId;
            var ids = input.IsMultiples && input.MultiplesCount > 1
                ? Enumerable.Range(1, input.MultiplesCount).Select(i => id + "-" + i).ToArray() : new[] { id };
            var result = new ProcessAssetReturnData { ProcessedAssets = new AssetRecord[ids.Length] };
            for (int i = 0; i < ids.Length; i++)
            {
                var a = Store.FindAsset(ids[i]);
                bool existed = a != null;
                if (!existed)
                {
                    a = new StoredAsset { Id = Store.NextId(), Record = new AssetRecord { AssetID = ids[i], ProfileID = Store.ProfileId, CurrentDate = DateTime.UtcNow } };
                    Store.Assets.Add(a);
                }
                var h = new AssetHistoryRecord();
                if (existed) CopyHistory(a.Latest, h);
                h.AhId = Store.NextId();
                h.Date = DateTime.UtcNow;
                h.ManifestID = input.ManifestId;
                h.ProcessType = input.ProcessType;
                h.ElvetixUsername = c.Session.User.UserName;
                h.ClientName = c.Session.ClientName;
                h.OriginalAssetId = input.AssetId;
                h.SignatureID = h.ImageID = null;
                h.Attachments = null;
                if (ids.Length > 1) h.ParentID = id;
                if (carrier != null && carrier.Processed) { h.ExternalCarrier = carrier.ExternalCarrierName; h.ExternalCarrierCode = carrier.ExternalCarrierCode; }
                a.History.Add(h);
                var rec = Out(a, h, -1);
                rec.Properties.IsExisting = existed;
                rec.Properties.IsFromExtCarrier = carrier != null && carrier.Processed;
                rec.Properties.IsPurolator = carrier != null && carrier.IsPurolator;
                result.ProcessedAssets[i] = rec;
            }
            result.AssetFlags = ids.SelectMany(x => CurrentFlags(FlagType.Asset, x)).ToArray();
            return Reply.Json(result);
        }

        /// <summary>
        /// Ends a manifest. Values a user may not add to the item and history value lists come
        /// back in the input and are taken out of the lists again.
        /// </summary>
        Reply AfterSubmitManifest(Call c)
        {
            var input = c.Arg<AfterManifestSubmitInputData>();
            var count = Store.Assets.Count(a => a.History.Any(h => h.ManifestID == input.ManifestId));
            Log.WriteLine("Manifest {0} submitted by {1}: {2} item(s)", input.ManifestId, c.Session.User.UserName, count);
            if (input.UpdatedItemVars != null && input.UpdatedItemVars.Tables.Count > 0)
                foreach (DataRow r in input.UpdatedItemVars.Tables[0].Rows)
                    foreach (var x in Rows(Store.ValueListValues).Where(x => Equals(x["ValueListID"], r["ValueListID"]) && Equals(x["DataValue"], r["DataValue"])).ToList())
                        Store.ValueListValues.Rows.Remove(x);
            if (input.UpdatedHistoryVars != null && input.UpdatedHistoryVars.Tables.Count > 0)
                foreach (DataRow r in input.UpdatedHistoryVars.Tables[0].Rows)
                    foreach (var x in Rows(Store.HistoryVarValues).Where(x => Equals(x["HistoryVarID"], r["HistoryVarID"]) && Equals(x["HistoryVarValueName"], r["HistoryVarValueName"])).ToList())
                        Store.HistoryVarValues.Rows.Remove(x);
            return Reply.Json(new AfterManifestSubmitReturnData());
        }

        /// <summary>
        /// Saves an item: its item variables, and its history entry (the one with its AhId, else
        /// the open entry of the same manifest, else a new one). Returns the history id.
        /// </summary>
        int SaveAsset(Call c, AssetRecord incoming, int[] deleteItemVars)
        {
            if (incoming == null || string.IsNullOrEmpty(incoming.AssetID)) throw new RequestException(400, "The item has no ID.");
            var a = Store.FindAsset(incoming.AssetID);
            if (a == null)
            {
                a = new StoredAsset { Id = Store.NextId(), Record = new AssetRecord { AssetID = incoming.AssetID, ProfileID = Store.ProfileId, CurrentDate = DateTime.UtcNow } };
                Store.Assets.Add(a);
            }
            foreach (var v in incoming.ItemVars) a.Record.ItemVars.SetValue(v.ID, v.Value);
            foreach (var id in deleteItemVars ?? new int[0]) a.Record.ItemVars.Remove(id);
            AutoAddValues(incoming);

            var h = incoming.AhId > 0 ? a.History.FirstOrDefault(x => x.AhId == incoming.AhId) : null;
            if (h == null && a.History.Count > 0 && !string.IsNullOrEmpty(incoming.ManifestID) && a.Latest.ManifestID == incoming.ManifestID) h = a.Latest;
            if (h == null)
            {
                h = new AssetHistoryRecord { AhId = Store.NextId() };
                a.History.Add(h);
            }
            var ahId = h.AhId;
            CopyHistory(incoming, h);
            h.AhId = ahId;
            if (incoming.Date == default(DateTime)) h.Date = DateTime.UtcNow;
            if (string.IsNullOrEmpty(h.ElvetixUsername)) h.ElvetixUsername = c.Session.User.UserName;
            if (string.IsNullOrEmpty(h.ClientName)) h.ClientName = c.Session.ClientName;
            if (incoming.SignatureData != null) h.SignatureID = StoreFile(incoming.SignatureData, "signature.png", "image/png", "signature", ahId).Guid;
            if (incoming.ImageData != null) h.ImageID = StoreFile(incoming.ImageData, "photo.png", "image/png", "photo", ahId).Guid;
            return ahId;
        }

        /// <summary>New values of listed item and history variables join their value lists.</summary>
        void AutoAddValues(AssetRecord rec)
        {
            foreach (var v in rec.ItemVars)
            {
                var desc = Store.Seed.ItemVars.FirstOrDefault(x => x.Id == v.ID);
                var text = Convert.ToString(v.Value);
                if (desc == null || !desc.ValueListId.HasValue || text.Length == 0) continue;
                if (!Rows(Store.ValueListValues).Any(r => (int)r["ValueListID"] == desc.ValueListId.Value && (string)r["DataValue"] == text))
                    Store.ValueListValues.Rows.Add(desc.ValueListId.Value, text, text, 0, DBNull.Value, DBNull.Value, Store.ValueListValues.Rows.Count, Store.ProfileId);
            }
            foreach (var v in rec.HistoryVars)
            {
                var text = Convert.ToString(v.Value);
                if (text.Length == 0 || Rows(Store.HistoryVarValues).Any(r => (int)r["HistoryVarID"] == v.ID && (string)r["HistoryVarValueName"] == text)) continue;
                Store.HistoryVarValues.Rows.Add(v.ID, text, Store.ProfileId);
            }
        }

        Reply BulkUpdateStatuses(Call c)
        {
            var ids = c.Arg<string[]>("AssetIds") ?? new string[0];
            var status = c.Arg<string>("New_Status");
            foreach (var a in Store.Assets.Where(a => ids.Contains(a.Record.AssetID, StringComparer.OrdinalIgnoreCase)))
            {
                var h = new AssetHistoryRecord();
                CopyHistory(a.Latest, h);
                h.AhId = Store.NextId();
                h.Date = DateTime.UtcNow;
                h.Status = status;
                h.ElvetixUsername = c.Session.User.UserName;
                h.ClientName = c.Session.ClientName;
                h.ManifestID = null;
                h.SignatureID = h.ImageID = null;
                h.Attachments = null;
                a.History.Add(h);
            }
            return Reply.Empty();
        }

        static readonly PropertyInfo[] HistoryProperties = typeof(AssetHistoryRecord).GetProperties()
            .Where(p => p.CanWrite && p.DeclaringType == typeof(AssetHistoryRecord) && p.Name != "ImageData" && p.Name != "SignatureData").ToArray();

        /// <summary>Copies the history fields (and history variables) of one entry onto another.</summary>
        static void CopyHistory(AssetHistoryRecord from, AssetHistoryRecord to)
        {
            foreach (var p in HistoryProperties) p.SetValue(to, p.GetValue(from, null), null);
            to.HistoryVars.Clear();
            foreach (var v in from.HistoryVars) to.HistoryVars.SetValue(v.ID, v.Value);
        }

        /// <summary>
        /// The item as the client reads it: its own fields show the given history entry; History
        /// lists the entries newest first, at most max of them (max &lt;= 0: all), or only the one given.
        /// </summary>
        AssetRecord Out(StoredAsset a, AssetHistoryRecord current, int max, AssetHistoryRecord only = null)
        {
            var rec = Store.Copy(a.Record);
            CopyHistory(current, rec);
            IEnumerable<AssetHistoryRecord> history = only != null ? new[] { only } : Enumerable.Reverse(a.History);
            if (max > 0) history = history.Take(max);
            rec.SetHistory(history.Select(Store.Copy).ToArray());
            rec.Properties.IsExisting = true;
            return rec;
        }

        Tuple<StoredAsset, AssetHistoryRecord> FindHistory(int ahId)
        {
            foreach (var a in Store.Assets)
                foreach (var h in a.History)
                    if (h.AhId == ahId) return Tuple.Create(a, h);
            return null;
        }

        /// <summary>A tracking number of a known carrier (by the carrier's Pattern) is processed.</summary>
        ProcessExternalCarrierResult MatchCarrier(string assetId)
        {
            var result = new ProcessExternalCarrierResult { AssetId = assetId };
            var id = (assetId ?? "").Trim().ToUpperInvariant();
            foreach (var r in Rows(Store.Carriers))
            {
                var pattern = r["Pattern"] as string;
                if (string.IsNullOrEmpty(pattern) || !Regex.IsMatch(id, pattern)) continue;
                result.Processed = true;
                result.ProcessedAssetId = id;
                result.ExternalCarrierName = (string)r["CarrierName"];
                result.ExternalCarrierCode = (string)r["CarrierCode"];
                break;
            }
            return result;
        }

        StoredFile StoreFile(byte[] data, string name, string mimeType, string kind, params int[] ahIds)
        {
            var f = new StoredFile { Guid = Guid.NewGuid().ToString("N"), Data = data, Name = name, MimeType = mimeType, Kind = kind };
            f.AhIds.AddRange(ahIds);
            Store.Files[f.Guid] = f;
            return f;
        }

        void Attach(StoredFile f, int ahId, AssetAttachmentRecord rec)
        {
            var found = FindHistory(ahId);
            if (found == null) return;
            if (!f.AhIds.Contains(ahId)) f.AhIds.Add(ahId);
            var copy = rec ?? new AssetAttachmentRecord { Name = Path.GetFileNameWithoutExtension(f.Name), Extension = Path.GetExtension(f.Name), Size = f.Data.Length };
            copy.Data = null;
            copy.FileGuid = f.Guid;
            copy.Link = BaseUrl + "api/AssetFiles/Download/" + f.Guid + "/";
            if (copy.Id <= 0) copy.Id = Store.NextId();
            found.Item2.Attachments = (found.Item2.Attachments ?? new AssetAttachmentRecord[0]).Concat(new[] { copy }).ToArray();
        }

        Reply UploadAssetFiles(Call c)
        {
            foreach (var up in c.Arg<AssetAttachmentUpload[]>() ?? new AssetAttachmentUpload[0])
            {
                if (up.File == null || up.File.Data == null) continue;
                var f = StoreFile(up.File.Data, up.File.GetFullName(), up.File.MimeType ?? "application/octet-stream", "attachment");
                if (!string.IsNullOrEmpty(up.File.FileGuid)) { Store.Files.Remove(f.Guid); f.Guid = up.File.FileGuid; Store.Files[f.Guid] = f; }
                foreach (var ahId in up.AssetHistoryIds ?? new int[0]) Attach(f, ahId, Store.Copy(up.File));
            }
            return Reply.Empty();
        }

        Reply GetImageData(Call c)
        {
            var images = c.Arg<IntraImageDataCollection>() ?? new IntraImageDataCollection();
            foreach (var img in images)
            {
                StoredFile f;
                if (img.ID != null && Store.Files.TryGetValue(img.ID, out f)) img.ImageData = f.Data;
            }
            return Reply.Json(images);
        }

        Reply AssetDetails(Call c)
        {
            var a = Store.FindAsset(c.Request.QueryString["id"]);
            if (a == null) throw new RequestException(404, "No item " + c.Request.QueryString["id"]);
            return Reply.Json(new AssetDetailsDto
            {
                AssetId = a.Record.AssetID,
                ProfileId = a.Record.ProfileID,
                ItemVars = a.Record.ItemVars.ToDictionary(v => v.ID, v => v.Value),
                History = Enumerable.Reverse(a.History).Select(h => new AssetHistoryDetailsDto
                {
                    Id = h.AhId, AssetId = a.Record.AssetID, HistoryVars = h.HistoryVars.ToDictionary(v => v.ID, v => v.Value),
                    OriginalAssetId = h.OriginalAssetId, CurrentId = h.CurrentID, DestinationId = h.DestinationID, OwnerId = h.OwnerID,
                    IntraUsername = h.ElvetixUsername, ClientName = h.ClientName, ClientId = h.ClientId, ScanDate = h.Date,
                    ExternalCarrier = h.ExternalCarrier, ExternalCarrierCode = h.ExternalCarrierCode, Status = h.Status, ParentId = h.ParentID,
                    SignatureId = h.SignatureID, PhotoId = h.ImageID, ManifestId = h.ManifestID,
                    SignatureLink = h.SignatureID == null ? null : BaseUrl + "api/AssetFiles/Download/" + h.SignatureID + "/",
                    PhotoLink = h.ImageID == null ? null : BaseUrl + "api/AssetFiles/Download/" + h.ImageID + "/",
                    Attachments = (h.Attachments ?? new AssetAttachmentRecord[0]).Select(x => new AssetFileDto { Id = x.Id, FileGuid = x.FileGuid, Name = x.GetFullName() }).ToList()
                }).ToList()
            });
        }

        /// <summary>The images of one history entry: signature and photos (attachments are listed with the item's details; AssetDetailsControl shows every link but the signature as a photo).</summary>
        Reply ImageLinks(Call c)
        {
            int ahId;
            int.TryParse(c.Rest, out ahId);
            var links = Store.Files.Values.Where(f => f.AhIds.Contains(ahId) && f.Kind != "attachment")
                .Select(f => new { FileName = f.Name, FileGuid = f.Guid, Link = BaseUrl + "api/AssetFiles/Download/" + f.Guid + "/", ElvetixFileType = f.Kind }).ToArray();
            return Reply.Json(links);
        }

        Reply Download(Call c)
        {
            StoredFile f;
            if (!Store.Files.TryGetValue(c.Rest, out f)) throw new RequestException(404, "No file " + c.Rest);
            return Reply.Bytes(f.Data, f.MimeType);
        }

        /// <summary>multipart/form-data: a "metadata" part (JSON AssetHistoryIds) and a "file" part.</summary>
        Reply UploadFile(Call c)
        {
            if (c.Request.HttpMethod != "POST" || c.Rest.Length > 0) throw new RequestException(404, "No such route: " + c.Request.Url.AbsolutePath);
            var contentType = c.Request.ContentType ?? "";
            var boundary = "--" + contentType.Substring(contentType.IndexOf("boundary=", StringComparison.Ordinal) + 9).Trim('"');
            var latin = Encoding.GetEncoding(28591);
            var body = latin.GetString(c.Body);
            string[] ahIds = new string[0];
            StoredFile file = null;
            foreach (var part in body.Split(new[] { boundary }, StringSplitOptions.None))
            {
                var split = part.IndexOf("\r\n\r\n", StringComparison.Ordinal);
                if (split < 0) continue;
                var headers = part.Substring(0, split);
                var content = part.Substring(split + 4);
                if (content.EndsWith("\r\n")) content = content.Substring(0, content.Length - 2);
                var name = Regex.Match(headers, "name=\"([^\"]*)\"").Groups[1].Value;
                if (name == "metadata")
                    ahIds = Newtonsoft.Json.Linq.JObject.Parse(Encoding.UTF8.GetString(latin.GetBytes(content)))["AssetHistoryIds"]?.ToObject<string[]>() ?? new string[0];
                else if (name == "file")
                    file = new StoredFile { Name = Regex.Match(headers, "filename=\"([^\"]*)\"").Groups[1].Value, Data = latin.GetBytes(content), MimeType = "application/octet-stream", Kind = "attachment" };
            }
            if (file == null) throw new RequestException(400, "No file part.");
            file.Guid = c.Request.QueryString["fileGuid"] ?? Guid.NewGuid().ToString("N");
            Store.Files[file.Guid] = file;
            foreach (var id in ahIds) { int ahId; if (int.TryParse(id, out ahId)) Attach(file, ahId, null); }
            return Reply.Empty();
        }
    }
}
