// Stand-in for the clouds that 001_ExportToCloud sends to (Dropbox, pCloud, mirrored.to, Yandex Disk,
// Zoho Docs, Box, Backblaze B2, Cloudinary, Dailymotion, ddl.to, Depositfiles, Ge.tt, JetLoad, MixDrop,
// RapidVideo, VeryStream, VidCloud, Streamango (fruithosted), Saruch, Pushbullet, Dracoon).
// It owns every path under /cloud/: ExportToCloud's Base.HttpClient sends https://HOST/PATH to
// $EXPORTTOCLOUD_SERVICE_ROOT/HOST/PATH, so set EXPORTTOCLOUD_SERVICE_ROOT = BaseUrl + "/cloud".
// Under /cloud/HOST/ it answers the endpoints the provider classes call, with the reply shapes they
// read: sign-ins hand out tokens, upload addresses point at /cloud/HOST/up/..., which stores what is
// sent, and a remote upload fetches the given URL from this machine and stores its bytes. Stored files
// are served back at /cloud/HOST/files/NAME. /cloud/files/NAME is not a cloud: it serves the bytes a
// test registered with Serve, as a source to send.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;

namespace StandInServer
{
    public class CloudService : IService
    {
        public class CloudFile { public string Name; public byte[] Bytes; }

        static readonly Dictionary<string, List<CloudFile>> Store = new Dictionary<string, List<CloudFile>>(StringComparer.OrdinalIgnoreCase);
        static readonly Dictionary<string, byte[]> Sources = new Dictionary<string, byte[]>();
        static int counter;

        /// <summary>The root to set as EXPORTTOCLOUD_SERVICE_ROOT.</summary>
        public static string Root => Server.Current.BaseUrl + "/cloud";

        /// <summary>Serves bytes at /cloud/files/NAME and returns that URL.</summary>
        public static string Serve(string name, byte[] bytes)
        {
            lock (Sources) Sources[name] = bytes;
            return Root + "/files/" + Uri.EscapeDataString(name);
        }

        /// <summary>What a cloud (by host) holds.</summary>
        public static List<CloudFile> Files(string host)
        {
            lock (Store) return Store.TryGetValue(host, out var l) ? l.ToList() : new List<CloudFile>();
        }

        static string Id() => "x" + System.Threading.Interlocked.Increment(ref counter);

        static void Keep(string host, string name, byte[] bytes)
        {
            lock (Store)
            {
                if (!Store.TryGetValue(host, out var l)) Store[host] = l = new List<CloudFile>();
                l.Add(new CloudFile { Name = name, Bytes = bytes });
            }
        }

        /// <summary>A request as the routes see it: host, path below the host, and every parameter.</summary>
        class Req
        {
            public HttpListenerContext Ctx; public string Host, Path; public byte[] Body;
            public Dictionary<string, string> P; public List<Part> Parts = new List<Part>();
            public string this[string k] => P.TryGetValue(k, out var v) ? v : null;
            public Part FilePart => Parts.FirstOrDefault(p => p.FileName != null);
        }
        class Part { public string FileName; public byte[] Data; }
        class Failed : Exception { public Failed(string m) : base(m) { } }

        /// <summary>Fetches a URL from this machine, an https://HOST/PATH one through this service.</summary>
        static byte[] Fetch(string url)
        {
            if (string.IsNullOrEmpty(url)) throw new Failed("no url given");
            if (url.StartsWith("https://")) url = Root + "/" + url.Substring(8);
            try { using (var wc = new WebClient()) return wc.DownloadData(url); }
            catch (WebException e) { throw new Failed("cannot fetch " + url + ": " + e.Message); }
        }

        /// <summary>A remote upload: fetch the link and keep its bytes on the host.</summary>
        static string Remote(Req r, string url, string name = null)
        {
            var bytes = Fetch(url);
            name = string.IsNullOrEmpty(name) ? System.IO.Path.GetFileName(new Uri(url).AbsolutePath) : name.TrimStart('/');
            Keep(r.Host, name, bytes);
            return name;
        }

        static string Up(Req r, string name = "") => "https://" + r.Host + "/up/" + Id() + (name == "" ? "" : "/" + Uri.EscapeDataString(name));
        static string FileUrl(Req r, string name) => "https://" + r.Host + "/files/" + Uri.EscapeDataString(name);

        // Per host: the routes (method, path pattern, handler giving status and reply), the error reply for a
        // failed remote upload, and the reply to a file sent to an upload address.
        class Cloud
        {
            public List<(string Method, Regex Path, Func<Req, Match, (int, object)> Run)> Routes = new List<(string, Regex, Func<Req, Match, (int, object)>)>();
            public Func<string, (int, object)> Error = m => (400, new { error = m, message = m });
            public Func<Req, string, (int, object)> Stored = (r, n) => (200, new { name = n });
            public Cloud On(string method, string pattern, Func<Req, Match, (int, object)> run)
            { Routes.Add((method, new Regex("^" + pattern + "$"), run)); return this; }
        }

        static readonly Dictionary<string, Cloud> Clouds = new Dictionary<string, Cloud>(StringComparer.OrdinalIgnoreCase);

        static Cloud Add(string host, Cloud c) { Clouds[host] = c; return c; }

        static object Fruit(Req r, string url) => new { status = 200, msg = "OK", result = new { url, link = url, id = Id(), data = new { url } } };
        static Cloud FruitCloud(string ul, string remote) => new Cloud
        {
            Error = m => (200, new { status = 400, msg = m }),
            Stored = (r, n) => (200, Fruit(r, FileUrl(r, n))),
        }.On("*", ul, (r, m) => (200, Fruit(r, Up(r)))).On("*", remote, (r, m) => { Remote(r, r["url"]); return (200, Fruit(r, null)); });

        /// <summary>
        /// No route here checks a key, password or token: sign-ins hand out a fresh id for whatever
        /// is sent, and later calls accept any token, while the real services refuse bad
        /// credentials.
        /// </summary>
        static CloudService()
        {
            // Dropbox runs save_url as a background job whose status is polled later; here the URL
            // is fetched and stored before the reply, so a failed fetch comes back at once as a
            // 409 with error_summary.
            Add("api.dropboxapi.com", new Cloud { Error = m => (409, new { error_summary = m }) })
                .On("POST", "/2/files/save_url", (r, m) => { Remote(r, r["url"], r["path"]); return (200, new { async_job_id = Id() }); });
            // pCloud reports errors with status 200 and a nonzero result code; this cloud keeps
            // the default error reply, status 400 with error and message fields.
            Add("api.pcloud.com", new Cloud())
                .On("GET", "/downloadfile", (r, m) => { Remote(r, r["url"]); return (200, new { result = 0 }); });
            Add("www.mirrored.to", new Cloud { Error = m => (400, new { status = false, message = m }) })
                .On("POST", "/api/v1/get_upload_info", (r, m) => (200, new { status = true, message = new { upload_id = Id() } }))
                .On("POST", "/api/v1/api_remote_upload", (r, m) => { Remote(r, r["remote_url"]); return (200, new { status = true, message = "added" }); })
                .On("POST", "/api/v1/finish_upload", (r, m) => (200, new { status = true, message = "finished" }));
            Add("cloud-api.yandex.net", new Cloud { Error = m => (400, new { description = m }), Stored = (r, n) => (201, new { }) })
                .On("GET", "/v1/disk/resources/upload", (r, m) =>
                {
                    // Yandex Disk hands out an upload address on GET to this path but takes an
                    // upload from a URL as a POST; here both go through GET, a url parameter
                    // chooses the fetch, and a POST gets 404 no route.
                    if (r["url"] == null) return (200, new { href = Up(r, r["path"].TrimStart('/')) });
                    Remote(r, r["url"], r["path"]);
                    return (202, new { href = "https://" + r.Host + "/v1/disk/operations/" + Id() });
                });
            Add("apidocs.zoho.com", new Cloud
            {
                Stored = (r, n) => (200, new { response = new object[] { new { uri = "/files/v1/upload" }, new { message = "File(s) UPLOADED SUCCESSFULLY", result = new[] { new { uploaddocid = n } } } } }),
            })
                .On("POST", "/files/v1/upload", (r, m) => Save(r, r["filename"]))
                .On("POST", "/files/v1/share/visibility", (r, m) => (200, new { response = new object[] { new { uri = "/files/v1/share/visibility" }, new { message = "shared" }, new { result = new[] { new { permaLink = FileUrl(r, r["docid"]) } } } } }));
            Add("upload.box.com", new Cloud
            {
                Stored = (r, n) => (201, new { total_count = 1, entries = new[] { new { type = "file", id = Id(), name = n } } }),
            }).On("POST", "/api/2.0/files/content", (r, m) => Save(r, (string)JObject.Parse(r["attributes"])["name"]));
            Add("api.backblazeb2.com", new Cloud { Stored = (r, n) => (200, new { fileId = Id(), fileName = n }) })
                .On("GET", "/b2api/v2/b2_authorize_account", (r, m) => (200, new { accountId = Id(), apiUrl = "https://" + r.Host, authorizationToken = Id() }))
                .On("POST", "/b2api/v2/b2_get_upload_url", (r, m) => (200, new { bucketId = r["bucketId"], uploadUrl = Up(r), authorizationToken = Id() }));
            Add("api.cloudinary.com", new Cloud())
                .On("POST", "/v1_1/([^/]+)/auto/upload", (r, m) =>
                {
                    var f = r.FilePart; var name = f.FileName.Trim('"');
                    Keep(r.Host, name, f.Data);
                    return (200, new { public_id = name, secure_url = FileUrl(r, name) });
                });
            Add("api.dailymotion.com", new Cloud
            {
                Error = m => (400, new { error = new { code = 400, message = m } }),
                Stored = (r, n) => (200, new { url = FileUrl(r, n) }),
            })
                .On("GET", "/file/upload", (r, m) => (200, new { upload_url = Up(r) }))
                .On("POST", "/me/videos", (r, m) =>
                {
                    if (r["url"].StartsWith(FileUrl(r, ""))) Fetch(r["url"]); else Remote(r, r["url"], r["title"]);
                    return (200, new { id = Id() });
                });
            Add("ddl.to", new Cloud { Error = m => (200, new { status = 400, msg = m }) })
                .On("GET", "/api/upload/server", (r, m) => (200, new { status = 200, result = Up(r) }))
                .On("GET", "/api/upload/url", (r, m) => (200, new { status = 200, result = new { id = Id(), filecode = Remote(r, r["url"]) } }));
            Add("depositfiles.com", new Cloud { Error = m => (400, new { error = m, error_code = 1 }) })
                .On("GET", "/api/user/login", (r, m) => (200, new { status = "OK", data = new { token = Id() } }))
                .On("GET", "/api/upload/regular", (r, m) => (200, new { status = "OK", data = new { upload_url = Up(r) } }))
                .On("GET", "/api/upload/remote/add", (r, m) => { Remote(r, r["url"]); return (200, new { status = "OK" }); });
            Add("api.ge.tt", new Cloud { Error = m => (400, new { message = m, body = new { err = m } }) })
                .On("POST", "/1/users/login", (r, m) => (200, new { accesstoken = Id() }))
                .On("POST", "/1/shares/create", (r, m) => (200, new { sharename = Id() }))
                .On("POST", "/1/files/([^/]+)/create", (r, m) => (200, new { upload = new { posturl = Up(r, r["filename"]) }, getturl = FileUrl(r, r["filename"]) }));
            Add("jetload.net", new Cloud { Error = m => (200, new { status = 400, msg = m }) })
                .On("GET", "/api/v2/upload/([^/]+)", (r, m) => (200, new { status = 200, hostname = "https://" + r.Host, path = "/up/" + Id() }))
                .On("GET", "/api/v2/remote/([^/]+)", (r, m) => { Remote(r, r["link"]); return (200, new { status = 200, id = Id() }); });
            Add("api.mixdrop.co", new Cloud { Error = m => (200, new { success = false, result = new { msg = m } }) })
                .On("GET", "/remoteupload", (r, m) => (200, new { success = true, result = new { id = Id(), fileref = Remote(r, r["url"]) } }));
            Add("api.rapidvideo.com", new Cloud { Error = m => (200, new { status = "ERR", msg = m }) })
                .On("POST", "/v2/remotedl/add", (r, m) => { Remote(r, r["url"]); return (200, new { status = "OK" }); });
            Add("api.verystream.com", FruitCloud("/file/ul", "/remotedl/add"));
            Add("api.vidcloud.co", FruitCloud("/v1/file/upload", "/v1/remotedl/add"));
            Add("api.fruithosted.net", FruitCloud("/file/ul", "/remotedl/add"));
            Add("api.saruch.co", new Cloud { Error = m => (400, new { message = m }) })
                .On("POST", "/auth/login", (r, m) => (200, new { access_token = Id() }))
                .On("POST", "/videos", (r, m) => (200, new { id = Id(), upload_url = Up(r) }))
                .On("POST", "/remote-uploads", (r, m) => { foreach (var l in r["links"].Split('\n')) Remote(r, l); return (200, new { }); });
            Add("api.pushbullet.com", new Cloud { Error = m => (400, new { error = new { message = m } }) })
                .On("POST", "/v2/upload-request", (r, m) => (200, new { file_name = r["file_name"], file_type = r["file_type"], file_url = FileUrl(r, r["file_name"]), upload_url = Up(r, r["file_name"]) }));
            Add("dracoon.team", new Cloud { Error = m => (400, new { code = 400, message = m, debugInfo = "" }), Stored = (r, n) => (201, new { }) })
                .On("POST", "/api/v4/auth/login", (r, m) => (200, new { token = Id() }))
                .On("POST", "/api/v4/nodes/files/uploads", (r, m) => (201, new { uploadUrl = Up(r, r["name"]) }));
        }

        /// <summary>Keeps the file sent (a multipart file part, or the raw body) and gives the host's reply.</summary>
        static (int, object) Save(Req r, string name = null)
        {
            var f = r.FilePart;
            name = name ?? f?.FileName ?? r.Ctx.Request.Headers["X-Bz-File-Name"] ?? Uri.UnescapeDataString(r.Path.Split('/').Last());
            // The bytes are stored as sent: Backblaze B2 checks an upload against its
            // X-Bz-Content-Sha1 header, which is not read here.
            Keep(r.Host, Uri.UnescapeDataString(name.Trim('"')), f?.Data ?? r.Body);
            return Clouds[r.Host].Stored(r, name);
        }

        public bool Handle(HttpListenerContext ctx)
        {
            var path = ctx.Request.Url.AbsolutePath;
            if (!path.StartsWith("/cloud/")) return false;
            var rest = path.Substring("/cloud/".Length);
            int slash = rest.IndexOf('/');
            var host = slash < 0 ? rest : rest.Substring(0, slash);
            var sub = slash < 0 ? "/" : rest.Substring(slash);
            if (host == "files")
            {
                byte[] b; lock (Sources) Sources.TryGetValue(Uri.UnescapeDataString(sub.TrimStart('/')), out b);
                if (b == null) Http.Send(ctx, 404, "text/plain", "no such file"); else Http.Send(ctx, 200, "application/octet-stream", b);
                return true;
            }
            if (!Clouds.TryGetValue(host, out var cloud)) { Http.Send(ctx, 404, "text/plain", "no such cloud: " + host); return true; }
            var body = Http.Body(ctx);
            var r = new Req { Ctx = ctx, Host = host, Path = sub, Body = body, P = Http.Params(ctx, body) };
            var type = ctx.Request.ContentType ?? "";
            if (type.StartsWith("application/json") && body.Length > 0)
                foreach (var kv in JObject.Parse(Encoding.UTF8.GetString(body))) r.P[kv.Key] = kv.Value.Type == JTokenType.String ? (string)kv.Value : kv.Value.ToString();
            if (type.StartsWith("multipart/form-data")) ReadParts(r, type);
            try
            {
                (int, object) reply;
                if (sub.StartsWith("/files/") && ctx.Request.HttpMethod == "GET")
                {
                    var name = Uri.UnescapeDataString(sub.Substring("/files/".Length));
                    var f = Files(host).LastOrDefault(x => x.Name == name);
                    if (f == null) throw new Failed("no such file: " + name);
                    Http.Send(ctx, 200, "application/octet-stream", f.Bytes);
                    return true;
                }
                if (sub.StartsWith("/up/")) reply = Save(r, sub.Count(c => c == '/') > 2 ? sub.Split('/').Last() : null);
                else
                {
                    var route = cloud.Routes.Select(x => (x, m: x.Path.Match(sub))).FirstOrDefault(x => x.m.Success && (x.x.Method == "*" || x.x.Method == ctx.Request.HttpMethod));
                    if (route.m == null) { Http.Send(ctx, 404, "text/plain", "no route: " + path); return true; }
                    reply = route.x.Run(r, route.m);
                }
                Http.Json(ctx, reply.Item1, reply.Item2);
            }
            catch (Failed e)
            {
                var (status, err) = cloud.Error(e.Message);
                Http.Json(ctx, status, err);
            }
            return true;
        }

        /// <summary>Splits a multipart body into fields (into P) and file parts.</summary>
        static void ReadParts(Req r, string type)
        {
            var boundary = Encoding.ASCII.GetBytes("--" + type.Split(new[] { "boundary=" }, StringSplitOptions.None)[1].Trim('"'));
            var b = r.Body;
            var starts = new List<int>();
            for (int i = IndexOf(b, boundary, 0); i >= 0; i = IndexOf(b, boundary, i + boundary.Length)) starts.Add(i);
            for (int k = 0; k + 1 < starts.Count; k++)
            {
                int from = starts[k] + boundary.Length + 2, to = starts[k + 1] - 2;
                int sep = IndexOf(b, Encoding.ASCII.GetBytes("\r\n\r\n"), from);
                if (sep < 0 || sep > to) continue;
                var head = Encoding.UTF8.GetString(b, from, sep - from);
                var data = b.Skip(sep + 4).Take(to - sep - 4).ToArray();
                var name = Regex.Match(head, "name=\"?([^\";\r\n]+)").Groups[1].Value;
                var file = Regex.Match(head, "filename\\*?=\"?([^\";\r\n]+)");
                if (file.Success) r.Parts.Add(new Part { FileName = file.Groups[1].Value.Trim('"', '\\'), Data = data });
                else r.P[name] = Encoding.UTF8.GetString(data);
            }
        }

        static int IndexOf(byte[] b, byte[] what, int from)
        {
            for (int i = from; i <= b.Length - what.Length; i++)
            {
                int j = 0; while (j < what.Length && b[i + j] == what[j]) j++;
                if (j == what.Length) return i;
            }
            return -1;
        }
    }
}
