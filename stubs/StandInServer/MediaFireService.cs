// Stand-in for the MediaFire web API (core API 1.5) as 003_MediafireSDK calls it. It owns every path
// under /api/ (set MEDIAFIRE_API_BASE to BaseUrl + "/api/1.5"; the upload host follows the same setting)
// and under /mfdl/, where it serves the file links it hands out (direct download, file page, one-time
// link). Data lives in memory (MediaFireStore.cs). Replies use the API's envelope
// {"response":{...,"result":"Success"}}; errors come with a non-2xx status and
// {"response":{"result":"Error","error":code,"message":...}}.
// At start it holds one account for a person trying the program by hand: user@example.com / password123.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using R = System.Collections.Generic.Dictionary<string, object>;

namespace StandInServer
{
    public class MediaFireService : IService
    {
        class ApiError : Exception
        {
            public readonly int Status, Code;
            public ApiError(int status, int code, string message) : base(message) { Status = status; Code = code; }
        }
        class OneTime { public MfAccount Account; public MfFile File; public bool Burn; public DateTime Until; }

        readonly List<MfAccount> accounts = new List<MfAccount>();
        readonly Dictionary<string, MfAccount> sessions = new Dictionary<string, MfAccount>();
        readonly Dictionary<string, KeyValuePair<MfAccount, string>> actions = new Dictionary<string, KeyValuePair<MfAccount, string>>();
        readonly Dictionary<string, OneTime> oneTimes = new Dictionary<string, OneTime>();

        public MediaFireService()
        {
            var a = AddAccount("user@example.com", "password123", "Demo", "User");
            var docs = a.AddFolder("Documents");
            var pics = a.AddFolder("Pictures", "", "public");
            a.AddFile("readme.txt", Encoding.UTF8.GetBytes("Files here live in the stand-in's memory.\n"));
            a.AddFile("notes.txt", Encoding.UTF8.GetBytes("first note\nsecond note\n"), docs.Key);
            a.AddFile("dot.png", Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8/5+hHgAHggJ/PchI7wAAAABJRU5ErkJggg=="), pics.Key, "public");
        }

        /// <summary>Adds an account with no folders or files; returns it.</summary>
        public MfAccount AddAccount(string email, string password, string firstName = "", string lastName = "")
        {
            var a = new MfAccount { Email = email, Password = password, FirstName = firstName, LastName = lastName };
            lock (MfAccount.Gate) accounts.Add(a);
            return a;
        }

        public MfAccount FindAccount(string email) { lock (MfAccount.Gate) return accounts.FirstOrDefault(a => string.Equals(a.Email, email, StringComparison.OrdinalIgnoreCase)); }

        public bool Handle(HttpListenerContext ctx)
        {
            string path = ctx.Request.Url.AbsolutePath;
            string site = ctx.Request.Url.GetLeftPart(UriPartial.Authority);
            if (path.StartsWith("/mfdl/")) { ServeLink(ctx, path.Substring(6)); return true; }
            if (!path.StartsWith("/api/")) return false;
            string call = Regex.Replace(path, @"^/api/(\d+(\.\d+)*/)?", "");
            byte[] body = Http.Body(ctx);
            var p = Http.Params(ctx, body);
            try
            {
                object result;
                if (call == "upload/add_web_upload.php") result = WebUpload(p);
                else lock (MfAccount.Gate) result = Call(call, p, body, ctx.Request, site);
                if (result is byte[] zip) { Http.Send(ctx, 200, "application/zip", zip); return true; }
                var r = (R)result;
                r["result"] = "Success";
                r["current_api_version"] = "1.5";
                // The reply is always JSON, whereas the MediaFire API answers in XML unless the
                // call asks for response_format=json, a parameter that is not read here.
                Http.Json(ctx, 200, new R { { "response", r } });
            }
            catch (ApiError e)
            {
                Http.Json(ctx, e.Status, new R { { "response", new R { { "result", "Error" }, { "error", e.Code }, { "message", e.Message }, { "current_api_version", "1.5" } } } });
            }
            return true;
        }

        object Call(string call, Dictionary<string, string> p, byte[] body, HttpListenerRequest req, string site)
        {
            if (call == "user/get_session_token.php")
            {
                // Only email and password are checked; MediaFire also requires an application_id
                // and a SHA-1 signature over the credentials, application id and API key, and
                // neither is read here.
                var acc = accounts.FirstOrDefault(x => string.Equals(x.Email, Arg(p, "email"), StringComparison.OrdinalIgnoreCase) && x.Password == Arg(p, "password"));
                if (acc == null) throw new ApiError(403, 107, "The Credentials you entered are invalid");
                // secret_key and time are handed out, but no later call is checked against them,
                // whereas MediaFire, for session token version 2, expects each call to carry a
                // signature derived from them.
                return new R { { "session_token", NewSession(acc) }, { "secret_key", new Random().Next(100000, 999999).ToString() },
                    { "time", DateTimeOffset.UtcNow.ToUnixTimeSeconds().ToString() }, { "ekey", MfKeys.New(32) }, { "pkey", MfKeys.New(10) } };
            }
            if (call.StartsWith("upload/")) return Upload(call, p, body, req);
            var a = Session(p);
            switch (call)
            {
                case "user/renew_session_token.php": return new R { { "session_token", NewSession(a) } };
                case "user/get_action_token.php":
                    string type = Arg(p, "type");
                    if (type != "upload" && type != "image") throw new ApiError(400, 114, "Invalid action token type");
                    // The lifespan argument of MediaFire's get_action_token is not read, so an
                    // action token here lasts until destroy_action_token removes it.
                    string token = MfKeys.New(40);
                    actions[token] = new KeyValuePair<MfAccount, string>(a, type);
                    return new R { { "action_token", token } };
                case "user/destroy_action_token.php":
                    if (!actions.TryGetValue(Arg(p, "action_token"), out var owned) || owned.Key != a) throw new ApiError(404, 105, "Unknown action token");
                    actions.Remove(Arg(p, "action_token"));
                    return new R();
                case "user/get_info.php":
                    // premium, validated and tos_accepted are fixed answers here whatever the
                    // account, while MediaFire reports the account's own state.
                    return new R { { "user_info", new R { { "email", a.Email }, { "first_name", a.FirstName }, { "last_name", a.LastName },
                        { "display_name", (a.FirstName + " " + a.LastName).Trim() }, { "premium", "no" }, { "validated", "yes" }, { "tos_accepted", "yes" },
                        { "created", "2020-01-01" }, { "used_storage_size", a.StorageUsed.ToString() }, { "base_storage", a.StorageBase.ToString() },
                        { "bonus_storage", a.StorageBonus.ToString() }, { "storage_limit", a.StorageLimit.ToString() },
                        { "storage_limit_exceeded", a.StorageUsed > a.StorageLimit ? "yes" : "no" }, { "bandwidth", a.BandwidthUsed.ToString() },
                        { "one_time_key_request_max_count", a.OneTimeKeysLimit.ToString() } } } };
                case "user/get_limits.php":
                    return new R { { "storage_base", a.StorageBase.ToString() }, { "storage_bonus", a.StorageBonus.ToString() }, { "storage_limit", a.StorageLimit.ToString() },
                        { "storage_used", a.StorageUsed.ToString() }, { "bandwidth_limit", a.BandwidthLimit.ToString() }, { "bandwidth_used", a.BandwidthUsed.ToString() },
                        { "one_time_keys_limit", a.OneTimeKeysLimit.ToString() }, { "one_time_keys_today", a.OneTimeKeysToday.ToString() },
                        { "streaming_bandwidth_limit", a.StreamingLimit.ToString() }, { "streaming_bandwidth_today", a.StreamingToday.ToString() } };
                case "user/get_settings.php":
                    return new R { { "settings", new R { { "validated", "yes" }, { "instant_uploads_enabled", "no" },
                        { "show_download_page", new R { { "me_from_me", "no" }, { "me_from_others", "no" }, { "others_from_me", "yes" } } },
                        { "used_storage_size", a.StorageUsed.ToString() }, { "storage_limit", a.StorageLimit.ToString() },
                        { "storage_limit_exceeded", a.StorageUsed > a.StorageLimit ? "yes" : "no" }, { "previous_file_versions", "0" }, { "default_share_link_status", "enabled" } } } };

                case "folder/get_content.php": return Content(a, p, site);
                case "folder/get_info.php": return new R { { "folder_info", FolderJson(a, FolderArg(a, Arg(p, "folder_key"))) } };
                case "folder/search.php": return Search(a, p, site);
                case "folder/create.php":
                    {
                        var parent = FolderArg(a, Arg(p, "parent_key"));
                        string name = Arg(p, "foldername");
                        if (name == "") throw new ApiError(400, 101, "The folder name is missing");
                        if (Arg(p, "allow_duplicate_name") == "no" && Live(a, Key(parent)).Any(f => f.ParentKey == Key(parent) && Same(f.Name, name)))
                            throw new ApiError(409, 116, "A folder with this name already exists");
                        var made = a.AddFolder(name, Key(parent));
                        return new R { { "folder_key", made.Key }, { "parent_folderkey", Key(parent) }, { "name", made.Name }, { "privacy", made.Privacy }, { "created", Date(made.Created) } };
                    }
                case "folder/copy.php":
                case "folder/move.php":
                    {
                        var dst = FolderArg(a, Arg(p, "folder_key_dst"));
                        var made = new List<string>();
                        foreach (var f in Keys(p, "folder_key_src").Select(k => OwnFolder(a, k)).ToList())
                        {
                            if (f == dst || a.Tree(f.Key).Contains(dst)) throw new ApiError(400, 119, "A folder cannot go into itself");
                            if (call == "folder/move.php") f.ParentKey = Key(dst);
                            else made.Add(CopyFolder(a, f, Key(dst)).Key);
                        }
                        return call == "folder/move.php" ? new R { { "asynchronous", "no" } }
                            : new R { { "asynchronous", "no" }, { "new_folderkey", made.FirstOrDefault() }, { "new_folderkeys", made } };
                    }
                case "folder/delete.php":
                    foreach (var f in Keys(p, "folder_key").Select(k => OwnFolder(a, k)).ToList()) f.Trashed = true;
                    return new R { { "asynchronous", "no" } };
                case "folder/purge.php":
                    foreach (var f in Keys(p, "folder_key").Select(k => OwnFolder(a, k)).ToList()) Purge(a, f);
                    return new R { { "asynchronous", "no" } };
                case "folder/update.php":
                    {
                        var f = OwnFolder(a, Arg(p, "folder_key"));
                        if (Arg(p, "foldername") != "") f.Name = Arg(p, "foldername");
                        if (p.ContainsKey("description")) f.Description = Arg(p, "description");
                        string privacy = Arg(p, "privacy");
                        if (privacy != "")
                        {
                            if (privacy != "public" && privacy != "private") throw new ApiError(400, 123, "Invalid privacy value");
                            f.Privacy = privacy;
                            if (Arg(p, "privacy_recursive") == "yes")
                            {
                                var tree = a.Tree(f.Key).ToList();
                                tree.ForEach(d => d.Privacy = privacy);
                                foreach (var file in a.Files.Where(x => x.FolderKey == f.Key || tree.Any(d => d.Key == x.FolderKey))) file.Privacy = privacy;
                            }
                        }
                        return new R { { "asynchronous", "no" } };
                    }

                case "file/copy.php":
                    {
                        var dst = FolderArg(a, Arg(p, "folder_key"));
                        var made = new List<string>();
                        int skipped = 0;
                        foreach (var f in FileArgs(a, p))
                        {
                            if (LiveFiles(a, Key(dst)).Any(x => Same(x.Name, f.Name))) { skipped++; continue; }
                            var c = a.AddFile(f.Name, (byte[])f.Data.Clone(), Key(dst), f.Privacy);
                            c.Description = f.Description;
                            made.Add(c.Key);
                        }
                        return new R { { "asynchronous", "no" }, { "new_quickkeys", made }, { "skipped_count", skipped.ToString() }, { "other_count", "0" } };
                    }
                case "file/move.php":
                    {
                        var dst = FolderArg(a, Arg(p, "folder_key"));
                        var files = FileArgs(a, p);
                        if (files.Any(f => f.FolderKey != Key(dst) && LiveFiles(a, Key(dst)).Any(x => Same(x.Name, f.Name))))
                            throw new ApiError(409, 120, "A file with the same name is already in the destination folder");
                        foreach (var f in files) f.FolderKey = Key(dst);
                        return new R { { "asynchronous", "no" } };
                    }
                case "file/delete.php":
                    foreach (var f in FileArgs(a, p)) f.Trashed = true;
                    return new R { { "asynchronous", "no" } };
                case "file/purge.php":
                    foreach (var f in FileArgs(a, p)) a.Files.Remove(f);
                    return new R { { "asynchronous", "no" } };
                case "file/get_info.php":
                    {
                        var files = FileArgs(a, p).Select(f => FileJson(a, f, site)).ToList();
                        return new R { { "file_info", files[0] }, { "file_infos", files } };
                    }
                case "file/update_file.php":
                    FileArg(a, Arg(p, "to_quickkey")).Data = (byte[])FileArg(a, Arg(p, "from_quickkey")).Data.Clone();
                    return new R { { "asynchronous", "no" } };
                case "file/update.php":
                    {
                        var f = FileArg(a, Arg(p, "quick_key"));
                        if (Arg(p, "filename") != "") f.Name = Arg(p, "filename");
                        if (p.ContainsKey("description")) f.Description = Arg(p, "description");
                        string privacy = Arg(p, "privacy");
                        if (privacy != "" && privacy != "public" && privacy != "private") throw new ApiError(400, 123, "Invalid privacy value");
                        if (privacy != "") f.Privacy = privacy;
                        return new R { { "asynchronous", "no" } };
                    }
                case "file/get_links.php":
                    {
                        string kind = Arg(p, "link_type");
                        var links = new List<R>();
                        foreach (var f in FileArgs(a, p))
                        {
                            var l = new R { { "quickkey", f.Key } };
                            if (kind == "" || kind == "view") l["view"] = Page(site, f);
                            if (kind == "" || kind == "normal_download") l["normal_download"] = Page(site, f);
                            if (kind == "" || kind == "direct_download") l["direct_download"] = Direct(site, f);
                            if (kind == "edit") l["edit_error_message"] = "This file cannot be edited online";
                            if ((kind == "listen" && FileType(f.Name) == "audio") || ((kind == "watch" || kind == "streaming") && FileType(f.Name) == "video")) l[kind] = Direct(site, f);
                            if (kind == "one_time" && a.OneTimeKeysToday < a.OneTimeKeysLimit)
                            {
                                string url = NewOneTime(site, a, f, true, TimeSpan.FromDays(30));
                                l["one_time"] = new R { { "download", url }, { "view", url } };
                            }
                            links.Add(l);
                        }
                        return new R { { "links", links }, { "one_time_key_request_count", a.OneTimeKeysToday.ToString() }, { "one_time_key_request_max_count", a.OneTimeKeysLimit.ToString() } };
                    }
                case "file/one_time_download.php":
                    {
                        var f = FileArg(a, Arg(p, "quick_key"));
                        if (a.OneTimeKeysToday >= a.OneTimeKeysLimit) throw new ApiError(403, 142, "The one-time download limit for today is reached");
                        bool burn = Arg(p, "burn_after_use") == "yes";
                        double.TryParse(Arg(p, "duration").Replace(',', '.'), NumberStyles.Float, CultureInfo.InvariantCulture, out double minutes);
                        string url = NewOneTime(site, a, f, burn, minutes > 0 ? TimeSpan.FromMinutes(minutes) : TimeSpan.FromDays(30));
                        return new R { { "one_time_key", url.Split('/')[url.Split('/').Length - 2] }, { "one_time_download", url }, { "file_info", FileJson(a, f, site) } };
                    }
                case "file/set_artwork.php":
                    {
                        var f = FileArg(a, Arg(p, "quick_key"));
                        var art = FileArg(a, Arg(p, "artwork"));
                        if (FileType(art.Name) != "image") throw new ApiError(400, 121, "The artwork must be an image");
                        f.Artwork = art.Key;
                        return new R();
                    }
                case "file/zip.php":
                    {
                        var entries = new List<KeyValuePair<string, byte[]>>();
                        var keys = Keys(p, "keys");
                        if (keys.Length == 0) ZipFolder(a, "", "", entries);
                        foreach (string k in keys)
                        {
                            var file = a.File(k);
                            if (file != null && !a.InTrash(file)) entries.Add(new KeyValuePair<string, byte[]>(file.Name, file.Data));
                            else ZipFolder(a, OwnFolder(a, k).Key, OwnFolder(a, k).Name + "/", entries);
                        }
                        if (Arg(p, "meta_only") != "yes") return MfZip.Write(entries);
                        return new R { { "zip_name", "mediafire_custom_zip_file.zip" }, { "file_count", entries.Count.ToString() }, { "total_size", entries.Sum(e => (long)e.Value.Length).ToString() } };
                    }

                case "device/get_trash.php":
                    {
                        bool files = Arg(p, "content_type") == "files";
                        int chunk = Int(p, "chunk", 1), size = 100;
                        var folderItems = a.Folders.Where(f => f.Trashed).ToList();
                        var fileItems = a.Files.Where(f => f.Trashed).ToList();
                        int total = files ? fileItems.Count : folderItems.Count;
                        var r = new R { { "name", "trash" }, { "folder_count", folderItems.Count.ToString() }, { "file_count", fileItems.Count.ToString() },
                            { "chunk_size", size.ToString() }, { "chunk_number", chunk.ToString() }, { "content_type", files ? "files" : "folders" },
                            { "more_chunks", chunk * size < total ? "yes" : "no" }, { "asynchronous", "no" }, { "revision", "1" } };
                        if (Arg(p, "data_only") != "yes")
                        {
                            if (files) r["files"] = fileItems.Skip((chunk - 1) * size).Take(size).Select(f => FileJson(a, f, site)).ToList();
                            else r["folders"] = folderItems.Skip((chunk - 1) * size).Take(size).Select(f => FolderJson(a, f)).ToList();
                        }
                        return r;
                    }
                case "device/empty_trash.php":
                    foreach (var f in a.Folders.Where(x => x.Trashed).ToList()) Purge(a, f);
                    a.Files.RemoveAll(f => f.Trashed);
                    return new R { { "asynchronous", "no" } };
            }
            throw new ApiError(404, 100, "Unknown API call: " + call);
        }

        // ---- listings and search

        R Content(MfAccount a, Dictionary<string, string> p, string site)
        {
            var folder = FolderArg(a, Arg(p, "folder_key"));
            string type = Arg(p, "content_type"), filter = Arg(p, "filter"), order = Arg(p, "order_by");
            if (type != "files" && type != "folders") throw new ApiError(400, 102, "content_type must be files or folders");
            bool desc = Arg(p, "order_direction") == "desc";
            int chunk = Int(p, "chunk", 1), size = Int(p, "chunk_size", 100);
            var content = new R { { "chunk_size", size.ToString() }, { "content_type", type }, { "chunk_number", chunk.ToString() }, { "folderkey", Key(folder) } };
            int total;
            if (type == "folders")
            {
                var items = a.Folders.Where(f => f.ParentKey == Key(folder) && !f.Trashed && (filter == "" || filter == "all" || f.Privacy == filter));
                items = Order(items, f => order == "created" ? (object)f.Created : f.Name.ToLowerInvariant(), desc).ToList();
                total = items.Count();
                content["folders"] = items.Skip((chunk - 1) * size).Take(size).Select(f => FolderJson(a, f)).ToList();
            }
            else
            {
                var items = LiveFiles(a, Key(folder)).Where(f => FileFilter(f, filter));
                items = Order(items, f => order == "created" ? f.Created : order == "size" ? f.Data.Length : order == "downloads" ? f.Downloads : (object)f.Name.ToLowerInvariant(), desc).ToList();
                total = items.Count();
                content["files"] = items.Skip((chunk - 1) * size).Take(size).Select(f => FileJson(a, f, site)).ToList();
            }
            content["more_chunks"] = chunk * size < total ? "yes" : "no";
            return new R { { "asynchronous", "no" }, { "folder_content", content } };
        }

        R Search(MfAccount a, Dictionary<string, string> p, string site)
        {
            string text = Arg(p, "search_text"), filter = Arg(p, "filter");
            if (text.Length < 3) throw new ApiError(400, 129, "The search term must be at least 3 characters in length");
            var folder = FolderArg(a, Arg(p, "folder_key"));
            bool all = Arg(p, "search_all") == "yes", trash = Arg(p, "device_id") == "-1";
            var scope = new HashSet<string>((trash ? a.Tree(Key(folder)) : Live(a, Key(folder))).Select(f => f.Key)) { Key(folder) };
            var results = new List<R>();
            if (filter == "" || filter == "all" || filter == "folders" || filter == "public" || filter == "private")
                results.AddRange(a.Folders.Where(f => (all || scope.Contains(f.ParentKey)) && (trash || !a.InTrash(f.Key)) && f.Name.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0
                    && (filter != "public" && filter != "private" || f.Privacy == filter)).Select(f => Typed(FolderJson(a, f), "folder")));
            if (filter != "folders")
                results.AddRange(a.Files.Where(f => (all || scope.Contains(f.FolderKey)) && (trash || !a.InTrash(f)) && f.Name.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0
                    && (filter == "files" || FileFilter(f, filter))).Select(f => Typed(FileJson(a, f, site), "file")));
            if (Arg(p, "order_direction") == "desc") results.Reverse();
            int chunk = Int(p, "chunk", 1), size = Int(p, "chunk_size", 100);
            return new R { { "search_version", "2" }, { "results_count", results.Count.ToString() }, { "results", results.Skip((chunk - 1) * size).Take(size).ToList() } };
        }

        static R Typed(R r, string type) { r["type"] = type; return r; }

        static IEnumerable<T> Order<T>(IEnumerable<T> items, Func<T, object> key, bool desc) => desc ? items.OrderByDescending(key) : items.OrderBy(key);

        static bool FileFilter(MfFile f, string filter) =>
            filter == "" || filter == "all" || (filter == "public" || filter == "private" ? f.Privacy == filter : FileType(f.Name) == filter);

        // ---- uploads

        object Upload(string call, Dictionary<string, string> p, byte[] body, HttpListenerRequest req)
        {
            string token = Arg(p, "session_token");
            MfAccount a = actions.TryGetValue(token, out var act) && act.Value == "upload" ? act.Key : sessions.TryGetValue(token, out var s) ? s : null;
            if (a == null) throw new ApiError(403, 105, "The supplied Session Token is expired or invalid");
            if (call != "upload/simple.php" && call != "upload/resumable.php" && call != "upload/update.php") throw new ApiError(404, 100, "Unknown API call: " + call);
            string name = req.Headers["x-filename"], size = req.Headers["x-filesize"];
            byte[] data = body;
            if ((req.ContentType ?? "").StartsWith("multipart/form-data"))
            {
                data = FirstPart(body, req.ContentType, out string partName);
                if (string.IsNullOrEmpty(name)) name = partName;
            }
            if (!string.IsNullOrEmpty(size) && size != data.Length.ToString()) throw new ApiError(400, 142, "The file size does not match x-filesize");
            // The body is taken as the whole file in a single unit: the x-unit-id, x-unit-hash and
            // x-unit-size headers that MediaFire's resumable upload sends for each unit are not
            // read, and besides the hex SHA-256 that x-filehash carries, a base64 one is accepted
            // too.
            if (call == "upload/resumable.php")
            {
                byte[] hash;
                using (var sha = SHA256.Create()) hash = sha.ComputeHash(data);
                string given = req.Headers["x-filehash"] ?? "";
                if (given != Convert.ToBase64String(hash) && !Same(given, string.Concat(hash.Select(b => b.ToString("x2")))))
                    throw new ApiError(400, 143, "The file hash does not match the data");
            }
            MfFile file;
            if (call == "upload/update.php")
            {
                file = FileArg(a, Arg(p, "quick_key"));
                if (a.StorageUsed - file.Data.Length + data.Length > a.StorageLimit) throw new ApiError(403, 125, "Storage limit exceeded");
                file.Data = data;
            }
            else
            {
                if (string.IsNullOrEmpty(name)) throw new ApiError(400, 141, "The file name is missing");
                file = Store(a, Key(FolderArg(a, Arg(p, "folder_key"))), name, data, Arg(p, "action_on_duplicate"));
            }
            // The doupload key here is the new file's quickkey itself, whereas MediaFire answers
            // an upload key that upload/poll_upload.php later resolves to a quickkey.
            var r = new R { { "doupload", new R { { "result", "0" }, { "key", file.Key } } }, { "server", "stand-in" } };
            if (call == "upload/resumable.php")
                r["resumable_upload"] = new R { { "all_units_ready", "yes" }, { "number_of_units", "1" }, { "unit_size", data.Length.ToString() } };
            return r;
        }

        /// <summary>Stores an upload in the folder; on a name already there: skip (keep the old), keep (a new name) or replace.</summary>
        MfFile Store(MfAccount a, string folderKey, string name, byte[] data, string onDuplicate)
        {
            var old = LiveFiles(a, folderKey).FirstOrDefault(f => Same(f.Name, name));
            if (old != null && (onDuplicate == "skip" || onDuplicate == "")) return old;
            long growth = data.Length - (old != null && onDuplicate == "replace" ? old.Data.Length : 0);
            if (a.StorageUsed + growth > a.StorageLimit) throw new ApiError(403, 125, "Storage limit exceeded");
            if (old != null && onDuplicate == "replace") { old.Data = data; return old; }
            string unique = name;
            for (int n = 1; LiveFiles(a, folderKey).Any(f => Same(f.Name, unique)); n++)
                unique = System.IO.Path.GetFileNameWithoutExtension(name) + "(" + n + ")" + System.IO.Path.GetExtension(name);
            return a.AddFile(unique, data, folderKey);
        }

        /// <summary>Fetches the URL from this machine (outside the store's lock) and stores it in the folder.</summary>
        R WebUpload(Dictionary<string, string> p)
        {
            MfAccount a;
            string folderKey, url = Arg(p, "url");
            lock (MfAccount.Gate) { a = Session(p); folderKey = Key(FolderArg(a, Arg(p, "folder_key"))); }
            if (!Uri.TryCreate(url, UriKind.Absolute, out var uri) || (uri.Scheme != "http" && uri.Scheme != "https")) throw new ApiError(400, 144, "Invalid URL");
            byte[] data;
            // The URL is fetched before the reply, so the file is already stored when upload_key
            // comes back, and that key is a fresh random one tied to nothing; MediaFire queues a
            // web upload and reports its progress through upload/get_web_uploads.php.
            try { using (var web = new WebClient()) data = web.DownloadData(uri); }
            catch (WebException e) { throw new ApiError(400, 145, "The URL could not be fetched: " + e.Message); }
            string name = Arg(p, "filename") != "" ? Arg(p, "filename") : Uri.UnescapeDataString(uri.Segments.Last());
            lock (MfAccount.Gate) Store(a, folderKey, name, data, "keep");
            return new R { { "upload_key", MfKeys.New(11) } };
        }

        static byte[] FirstPart(byte[] body, string contentType, out string fileName)
        {
            string boundary = "--" + Regex.Match(contentType, "boundary=\"?([^\";]+)").Groups[1].Value;
            var latin = Encoding.GetEncoding("ISO-8859-1");
            string text = latin.GetString(body);
            int start = text.IndexOf(boundary, StringComparison.Ordinal), head = text.IndexOf("\r\n\r\n", start, StringComparison.Ordinal);
            int end = text.IndexOf("\r\n" + boundary, head, StringComparison.Ordinal);
            string headers = Encoding.UTF8.GetString(latin.GetBytes(text.Substring(start, head - start)));
            var star = Regex.Match(headers, @"filename\*=utf-8''([^;\r\n]+)", RegexOptions.IgnoreCase);
            fileName = star.Success ? Uri.UnescapeDataString(star.Groups[1].Value) : Regex.Match(headers, "filename=\"?([^\";\r\n]*)").Groups[1].Value;
            return latin.GetBytes(text.Substring(head + 4, end - head - 4));
        }

        // ---- links served under /mfdl/

        static string Direct(string site, MfFile f) => site + "/mfdl/" + f.Key + "/" + Uri.EscapeDataString(f.Name);
        static string Page(string site, MfFile f) => site + "/mfdl/file/" + f.Key + "/" + Uri.EscapeDataString(f.Name);

        string NewOneTime(string site, MfAccount a, MfFile f, bool burn, TimeSpan valid)
        {
            string key = MfKeys.New(20);
            oneTimes[key] = new OneTime { Account = a, File = f, Burn = burn, Until = DateTime.UtcNow + valid };
            a.OneTimeKeysToday++;
            return site + "/mfdl/1t/" + key + "/" + Uri.EscapeDataString(f.Name);
        }

        void ServeLink(HttpListenerContext ctx, string rest)
        {
            string[] parts = rest.Split('/');
            MfAccount a = null;
            MfFile f = null;
            bool page = parts[0] == "file";
            lock (MfAccount.Gate)
            {
                if (parts[0] == "1t" && parts.Length > 1 && oneTimes.TryGetValue(parts[1], out var ot) && ot.Until > DateTime.UtcNow)
                {
                    a = ot.Account; f = ot.File;
                    if (ot.Burn) oneTimes.Remove(parts[1]);
                }
                else if (parts[0] != "1t")
                {
                    // A file is served by its key alone, with no session and whatever its privacy,
                    // while MediaFire lets only the owner reach a private file.
                    string key = page && parts.Length > 1 ? parts[1] : parts[0];
                    a = accounts.FirstOrDefault(x => x.File(key) != null);
                    f = a?.File(key);
                }
                if (f == null || !a.Files.Contains(f) || a.InTrash(f)) { Http.Send(ctx, 404, "text/plain", "Invalid or deleted file"); return; }
                if (page) f.Views++;
                else { f.Downloads++; a.BandwidthUsed += f.Data.Length; }
            }
            if (page)
                Http.Send(ctx, 200, "text/html", "<html><body><h1>" + WebUtility.HtmlEncode(f.Name) + "</h1><p>" + f.Data.Length + " bytes</p><a href=\""
                    + Direct(ctx.Request.Url.GetLeftPart(UriPartial.Authority), f) + "\">Download</a></body></html>");
            else Http.Send(ctx, 200, MimeType(f.Name), f.Data);
        }

        // ---- store helpers

        string NewSession(MfAccount a)
        {
            string token = MfKeys.New(40);
            // Nothing here ever removes a session, so a token stays valid as long as the process
            // runs, unlike MediaFire's session tokens, which expire.
            sessions[token] = a;
            return token;
        }

        MfAccount Session(Dictionary<string, string> p) =>
            sessions.TryGetValue(Arg(p, "session_token"), out var a) ? a : throw new ApiError(403, 105, "The supplied Session Token is expired or invalid");

        static string Arg(Dictionary<string, string> p, string key) => p.TryGetValue(key, out var v) && v != null ? v : "";
        static int Int(Dictionary<string, string> p, string key, int dflt) => int.TryParse(Arg(p, key), out int n) && n > 0 ? n : dflt;
        static string[] Keys(Dictionary<string, string> p, string key) => Arg(p, key).Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
        static bool Same(string x, string y) => string.Equals(x, y, StringComparison.OrdinalIgnoreCase);
        static string Key(MfFolder f) => f?.Key ?? "";
        static string Date(DateTime d) => d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);

        /// <summary>The folder of a key; null is the root (an empty key or "myfiles").</summary>
        static MfFolder FolderArg(MfAccount a, string key)
        {
            if (key == "" || key == "myfiles") return null;
            return a.Folder(key) ?? throw new ApiError(404, 112, "Invalid or unknown folder key: " + key);
        }
        static MfFolder OwnFolder(MfAccount a, string key) => FolderArg(a, key) ?? throw new ApiError(400, 113, "The root folder cannot be changed this way");
        static MfFile FileArg(MfAccount a, string key) => a.File(key) ?? throw new ApiError(404, 110, "Unknown or invalid QuickKey: " + key);
        static List<MfFile> FileArgs(MfAccount a, Dictionary<string, string> p)
        {
            var files = Keys(p, "quick_key").Select(k => FileArg(a, k)).ToList();
            return files.Count > 0 ? files : throw new ApiError(400, 110, "The quick_key is missing");
        }

        /// <summary>The folders below a key that are not in the trash.</summary>
        static IEnumerable<MfFolder> Live(MfAccount a, string key) =>
            a.Folders.Where(f => f.ParentKey == key && !f.Trashed).SelectMany(f => new[] { f }.Concat(Live(a, f.Key))).ToList();
        static IEnumerable<MfFile> LiveFiles(MfAccount a, string folderKey) => a.Files.Where(f => f.FolderKey == folderKey && !f.Trashed);

        static MfFolder CopyFolder(MfAccount a, MfFolder f, string parentKey)
        {
            var copy = a.AddFolder(f.Name, parentKey, f.Privacy);
            copy.Description = f.Description;
            foreach (var file in LiveFiles(a, f.Key).ToList()) a.AddFile(file.Name, (byte[])file.Data.Clone(), copy.Key, file.Privacy);
            foreach (var sub in a.Folders.Where(x => x.ParentKey == f.Key && !x.Trashed).ToList()) CopyFolder(a, sub, copy.Key);
            return copy;
        }

        static void Purge(MfAccount a, MfFolder f)
        {
            var gone = new HashSet<string>(a.Tree(f.Key).Select(x => x.Key)) { f.Key };
            a.Folders.RemoveAll(x => gone.Contains(x.Key));
            a.Files.RemoveAll(x => gone.Contains(x.FolderKey));
        }

        static void ZipFolder(MfAccount a, string key, string prefix, List<KeyValuePair<string, byte[]>> entries)
        {
            foreach (var f in LiveFiles(a, key)) entries.Add(new KeyValuePair<string, byte[]>(prefix + f.Name, f.Data));
            foreach (var sub in a.Folders.Where(x => x.ParentKey == key && !x.Trashed)) ZipFolder(a, sub.Key, prefix + sub.Name + "/", entries);
        }

        // ---- JSON shapes

        static R Permissions() => new R { { "value", "0" }, { "explicit", "0" }, { "read", "1" }, { "write", "1" } };

        static R FolderJson(MfAccount a, MfFolder f)
        {
            string key = Key(f);
            var below = Live(a, key).ToList();
            var files = a.Files.Where(x => !x.Trashed && (x.FolderKey == key || below.Any(d => d.Key == x.FolderKey))).ToList();
            return new R { { "folderkey", key }, { "name", f?.Name ?? "myfiles" }, { "description", f?.Description ?? "" }, { "privacy", f?.Privacy ?? "private" },
                { "created", Date(f?.Created ?? new DateTime(2020, 1, 1)) }, { "created_utc", (f?.Created ?? new DateTime(2020, 1, 1)).ToString("yyyy-MM-ddTHH:mm:ssZ", CultureInfo.InvariantCulture) },
                { "revision", "1" }, { "flag", "2" }, { "permissions", Permissions() }, { "parent_folderkey", f?.ParentKey ?? "" },
                { "file_count", LiveFiles(a, key).Count() }, { "folder_count", a.Folders.Count(x => x.ParentKey == key && !x.Trashed) },
                { "total_folders", below.Count }, { "total_files", files.Count }, { "total_size", files.Sum(x => (long)x.Data.Length) },
                { "owner_name", (a.FirstName + " " + a.LastName).Trim() }, { "dropbox_enabled", "no" } };
        }

        static R FileJson(MfAccount a, MfFile f, string site) => new R {
            { "quickkey", f.Key }, { "hash", f.Hash }, { "filename", f.Name }, { "description", f.Description }, { "size", f.Data.Length },
            { "privacy", f.Privacy }, { "created", Date(f.Created) }, { "created_utc", f.Created.ToString("yyyy-MM-ddTHH:mm:ssZ", CultureInfo.InvariantCulture) },
            { "password_protected", "no" }, { "mimetype", MimeType(f.Name) }, { "filetype", FileType(f.Name) }, { "view", "0" },
            { "permissions", Permissions() }, { "downloads", f.Downloads }, { "views", f.Views }, { "parent_folderkey", f.FolderKey },
            { "links", new R { { "normal_download", Page(site, f) }, { "view", Page(site, f) } } } };

        static readonly Dictionary<string, string> types = new Dictionary<string, string> {
            { "image", ".jpg .jpeg .png .gif .bmp .webp .tif .tiff .ico" }, { "video", ".mp4 .avi .mkv .mov .wmv .flv .webm" },
            { "audio", ".mp3 .wav .ogg .flac .aac .wma .m4a" }, { "document", ".txt .doc .docx .pdf .rtf .odt" },
            { "spreadsheet", ".xls .xlsx .csv .ods" }, { "presentation", ".ppt .pptx .odp" }, { "application", ".exe .msi .apk .dmg" },
            { "archive", ".zip .rar .7z .gz .tar .bz2" }, { "data", ".json .xml .db .dat .sql" }, { "development", ".cs .vb .js .py .c .cpp .h .java .html .css" } };

        static string FileType(string name)
        {
            string ext = System.IO.Path.GetExtension(name).ToLowerInvariant();
            return ext == "" ? "other" : types.FirstOrDefault(t => t.Value.Split(' ').Contains(ext)).Key ?? "other";
        }

        static string MimeType(string name)
        {
            switch (System.IO.Path.GetExtension(name).ToLowerInvariant())
            {
                case ".txt": return "text/plain";
                case ".png": return "image/png";
                case ".jpg": case ".jpeg": return "image/jpeg";
                case ".gif": return "image/gif";
                case ".pdf": return "application/pdf";
                case ".zip": return "application/zip";
                case ".mp3": return "audio/mpeg";
                case ".mp4": return "video/mp4";
                case ".html": return "text/html";
                case ".json": return "application/json";
                default: return "application/octet-stream";
            }
        }
    }
}
