// Stand-in for the UploadMagnet site (remote upload of a link to file hosts) as 004_DorsaRa calls it.
// It owns every path under /uploadmagnet/ (set UPLOADMAGNET_BASE to BaseUrl + "/uploadmagnet"): login
// (sess_id cookie, page with data-user-hash), user info with API key, file-host logins, remote upload jobs
// that really fetch the given URL, their status, stored files' metadata, file ids and direct links.
// Paths under /uploadmagnet-source/ are not the site: they are this stand-in's own file source, serving
// bytes that a test registered with AddSourceFile, to be fetched by a remote upload job.
// A job for the mediafire host (1014) also stores the file in the root folder of the MediaFire stand-in's
// account whose email and password the user's mediafire host login holds.
// At start it holds one account for a person trying the program by hand: user@example.com / password123.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Threading.Tasks;

namespace StandInServer
{
    public class UploadMagnetService : IService
    {
        const string Prefix = "/uploadmagnet/", SourcePrefix = "/uploadmagnet-source/";
        const long DailyTrafficMB = 5120;

        /// <summary>File hosts the site uploads to: id (as DorsaRa's FileShareServiceEnum) and short tag.</summary>
        public static readonly Dictionary<int, string> Sites = new Dictionary<int, string> {
            {1079, "ol"}, {1078, "ge"}, {1027, "ss"}, {1000, "df"}, {1067, "sf"},
            {1007, "ul"}, {1030, "so"}, {1085, "as"}, {1091, "dp"}, {1014, "mf"} };

        public class HostLogin { public string Email, Password; public bool Upload, Default; }
        public class Mirror { public int SiteId; public string Site, Link; }
        public class StoredFile { public int Id; public string Filename; public byte[] Data; public List<Mirror> Mirrors = new List<Mirror>(); public string Code => "u" + Id; }
        public class Job
        {
            public string Id, Url, Filename, Error; public int[] SiteIds;
            public long Size, Uploaded; public bool Finished; public StoredFile File;
        }
        public class User
        {
            public string Email, Password, Hash, ApiKey;
            public long TrafficBytes;
            public Dictionary<int, HostLogin> HostLogins = new Dictionary<int, HostLogin>();
            public List<Job> Jobs = new List<Job>();
            public List<StoredFile> Files = new List<StoredFile>();
        }

        readonly object gate = new object();
        readonly Server server = Server.Current;
        readonly List<User> users = new List<User>();
        readonly Dictionary<string, User> sessions = new Dictionary<string, User>();
        readonly Dictionary<string, byte[]> sources = new Dictionary<string, byte[]>();
        int nextFileId = 9531490;

        public UploadMagnetService() { AddUser("user@example.com", "password123"); }

        /// <summary>Adds an account; returns it (its Hash and ApiKey are made here).</summary>
        public User AddUser(string email, string password)
        {
            var u = new User { Email = email, Password = password, Hash = Guid.NewGuid().ToString("N").Substring(0, 16), ApiKey = Guid.NewGuid().ToString("N") };
            lock (gate) users.Add(u);
            return u;
        }

        /// <summary>The account stored under this email, with what the site stored for it.</summary>
        public User FindUser(string email) { lock (gate) return users.FirstOrDefault(u => u.Email == email); }

        /// <summary>Serves these bytes from the stand-in's own file source; returns their URL.</summary>
        public string AddSourceFile(string name, byte[] data)
        {
            lock (gate) sources[name] = data;
            return Server.Current.BaseUrl + SourcePrefix + name;
        }

        public bool Handle(HttpListenerContext ctx)
        {
            string path = ctx.Request.Url.AbsolutePath;
            if (path.StartsWith(SourcePrefix))
            {
                byte[] data;
                lock (gate) sources.TryGetValue(path.Substring(SourcePrefix.Length), out data);
                if (data == null) Http.Send(ctx, 404, "text/plain", "no such file");
                else Http.Send(ctx, 200, "application/octet-stream", data);
                return true;
            }
            if (!path.StartsWith(Prefix)) return false;
            string route = path.Substring(Prefix.Length);
            string site = "http://" + ctx.Request.Url.Authority + Prefix.TrimEnd('/');
            var p = Http.Params(ctx, Http.Body(ctx));
            lock (gate)
            {
                if (route == "php/login.php") { Login(ctx, p); return true; }
                if (route.StartsWith("uapi/"))
                {
                    string[] parts = route.Split('/');
                    var owner = users.FirstOrDefault(u => u.ApiKey == parts[1]);
                    if (owner == null) { Http.Send(ctx, 403, "text/plain", "Invalid API key"); return true; }
                    var tags = (p.ContainsKey("sites") ? p["sites"] : "").Split(',');
                    var ids = Sites.Where(s => tags.Contains(s.Value)).Select(s => s.Key).ToArray();
                    StartJob(ctx, owner, p, ids.Length == tags.Length ? ids : new int[0]);
                    return true;
                }
                if (route.StartsWith("download/"))
                {
                    var f = FileOf(users.SelectMany(u => u.Files), route);
                    if (f == null) Http.Send(ctx, 404, "text/plain", "File not found");
                    else Http.Send(ctx, 200, "application/octet-stream", f.Data);
                    return true;
                }
                User user;
                var cookie = ctx.Request.Cookies["sess_id"];
                if (cookie == null || !sessions.TryGetValue(cookie.Value, out user) || !p.ContainsKey("uhash") || p["uhash"] != user.Hash)
                {
                    Http.Send(ctx, 401, "text/plain", "Not logged in");
                    return true;
                }
                Job job = p.ContainsKey("id") ? user.Jobs.FirstOrDefault(j => j.Id == p["id"]) : null;
                StoredFile file = p.ContainsKey("url") ? FileOf(user.Files, p["url"]) : null;
                switch (route)
                {
                    case "php/user_info.php":
                        Http.Json(ctx, 200, new
                        {
                            DailyTrafficUsed = (user.TrafficBytes >> 20) + "o" + DailyTrafficMB,
                            Mail = user.Email, DisplayName = user.Email.Split('@')[0], UserHash = user.Hash, APIKey = user.ApiKey
                        });
                        break;
                    case "php/filehost_login.php":
                        int siteId;
                        if (!int.TryParse(p["site_id"], out siteId) || !Sites.ContainsKey(siteId)) { Http.Send(ctx, 400, "text/plain", "Unknown file host"); break; }
                        if (p["default"] == "1") foreach (var l in user.HostLogins.Values) l.Default = false;
                        user.HostLogins[siteId] = new HostLogin { Email = p["email"], Password = p["password"], Upload = p["upload"] == "1", Default = p["default"] == "1" };
                        Http.Json(ctx, 200, new { Success = true });
                        break;
                    case "php/remote_upload.php":
                        int target;
                        StartJob(ctx, user, p, int.TryParse(p["site_id"], out target) && Sites.ContainsKey(target) ? new[] { target } : new int[0]);
                        break;
                    case "php/remote_status.php":
                        if (job == null) { Http.Send(ctx, 404, "text/plain", "No such job"); break; }
                        Http.Json(ctx, 200, new
                        {
                            size = job.Size, uploaded = job.Uploaded, percent = job.Finished ? 100 : job.Size > 0 ? (int)(job.Uploaded * 99 / job.Size) : 0,
                            code = job.File?.Code, filename = job.Filename
                        });
                        break;
                    case "php/check_file.php":
                        if (job == null) { Http.Send(ctx, 404, "text/plain", "No such job"); break; }
                        Http.Send(ctx, 200, "text/plain", job.Error != null ? "failed: " + job.Error : job.Finished ? "finished" : "downloading");
                        break;
                    case "php/direct_link.php":
                        if (file == null) { Http.Send(ctx, 404, "text/plain", "File not found"); break; }
                        Http.Send(ctx, 200, "text/plain", site + "/download/" + file.Code + "/" + Uri.EscapeDataString(file.Filename));
                        break;
                    case "php/file_id.php":
                        if (file == null) { Http.Send(ctx, 404, "text/plain", "File not found"); break; }
                        Http.Json(ctx, 200, new { FileID = file.Id.ToString(), FileShareUrl = file.Mirrors.Select(m => m.Link).FirstOrDefault() });
                        break;
                    case "php/metadata.php":
                        var codes = (p.ContainsKey("codes") ? p["codes"] : "").Split(',').Select(c => c.TrimStart('u')).ToList();
                        Http.Json(ctx, 200, new
                        {
                            files = user.Files.Where(f => codes.Contains(f.Id.ToString())).Select(f => new
                            {
                                id = f.Id, code = f.Code, filename = f.Filename, size = f.Data.Length,
                                links = f.Mirrors.Select(m => new { uploading = 0, site_id = m.SiteId, site = m.Site, link = m.Link })
                            }),
                            uploading = user.Jobs.Count(j => !j.Finished && j.Error == null)
                        });
                        break;
                    default:
                        Http.Send(ctx, 404, "text/plain", "no route: " + path);
                        break;
                }
            }
            return true;
        }

        void Login(HttpListenerContext ctx, Dictionary<string, string> p)
        {
            var user = users.FirstOrDefault(u => p.ContainsKey("email") && u.Email == p["email"] && p.ContainsKey("password") && u.Password == p["password"]);
            if (user == null) { Http.Send(ctx, 403, "text/html", "<html><body><p class=\"error\">Wrong email or password</p></body></html>"); return; }
            string sid = Guid.NewGuid().ToString("N");
            sessions[sid] = user;
            ctx.Response.AppendHeader("Set-Cookie", "sess_id=" + sid + "; path=/");
            Http.Send(ctx, 200, "text/html", "<html><body data-user-hash=\"" + user.Hash + "\"><p>Welcome " + WebUtility.HtmlEncode(user.Email) + "</p></body></html>");
        }

        /// <summary>The file whose code is the next to last segment of a mirror or site URL.</summary>
        static StoredFile FileOf(IEnumerable<StoredFile> files, string url)
        {
            var seg = url.TrimEnd('/').Split('/');
            return seg.Length < 2 ? null : files.FirstOrDefault(f => f.Code == seg[seg.Length - 2]);
        }

        void StartJob(HttpListenerContext ctx, User user, Dictionary<string, string> p, int[] siteIds)
        {
            Uri url;
            if (!p.ContainsKey("url") || !Uri.TryCreate(p["url"], UriKind.Absolute, out url)) { Http.Send(ctx, 400, "text/plain", "Invalid URL"); return; }
            if (siteIds.Length == 0) { Http.Send(ctx, 400, "text/plain", "Unknown file host"); return; }
            string site = "http://" + ctx.Request.Url.Authority + Prefix.TrimEnd('/');
            var job = new Job { Id = Guid.NewGuid().ToString("N"), Url = url.ToString(), SiteIds = siteIds, Filename = Uri.UnescapeDataString(url.Segments.Last()) };
            user.Jobs.Add(job);
            Task.Run(() => Fetch(user, job, site));
            Http.Json(ctx, 200, new { Success = true, JobID = job.Id });
        }

        /// <summary>Downloads the job's URL, counting bytes as they come, then stores the file with its mirrors.</summary>
        void Fetch(User user, Job job, string site)
        {
            try
            {
                var req = (HttpWebRequest)WebRequest.Create(job.Url);
                req.Proxy = null;
                using (var resp = req.GetResponse())
                using (var src = resp.GetResponseStream())
                using (var ms = new MemoryStream())
                {
                    lock (gate) job.Size = resp.ContentLength;
                    var buf = new byte[8192];
                    int n;
                    while ((n = src.Read(buf, 0, buf.Length)) > 0)
                    {
                        ms.Write(buf, 0, n);
                        lock (gate) job.Uploaded += n;
                    }
                    HostLogin mf;
                    lock (gate) user.HostLogins.TryGetValue(1014, out mf);
                    var account = mf != null && job.SiteIds.Contains(1014) ? server.Get<MediaFireService>().FindAccount(mf.Email) : null;
                    if (account != null && account.Password == mf.Password) account.AddFile(job.Filename, ms.ToArray());
                    lock (gate)
                    {
                        var f = new StoredFile { Id = nextFileId++, Filename = job.Filename, Data = ms.ToArray() };
                        foreach (int id in job.SiteIds)
                            f.Mirrors.Add(new Mirror { SiteId = id, Site = Sites[id], Link = site + "/cgi-bin/dl/mirror/" + Sites[id] + "/" + f.Code + "/" + Uri.EscapeDataString(f.Filename) });
                        user.Files.Add(f);
                        user.TrafficBytes += f.Data.Length;
                        job.Size = f.Data.Length;
                        job.File = f;
                        job.Finished = true;
                    }
                }
            }
            catch (Exception ex) { lock (gate) job.Error = ex.Message; }
        }
    }
}
