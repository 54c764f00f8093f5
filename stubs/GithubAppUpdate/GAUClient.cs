// Stand-in for the maker's GitHub-release updater (GithubAppUpdate): latest-release lookup and download over HTTP; the API base comes from GITHUB_API_BASE (default the real API).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Http;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Threading.Tasks;
using GithubAppUpdate.JSON;
using Newtonsoft.Json;

namespace GithubAppUpdate.JSON
{
    public class JSON_Asset
    {
        public string name { get; set; }
        public string browser_download_url { get; set; }
    }

    public class JSON_GetLatest
    {
        public string tag_name { get; set; }
        public List<JSON_Asset> assets { get; set; }
    }
}

namespace GithubAppUpdate
{
    public delegate void ReportStatusEventHandler(object ReportClass);

    public interface IClient
    {
        event ReportStatusEventHandler ReportStatus;
        Task<JSON_GetLatest> GetMeLatest_GithubV3(string url);
        Task DownloadUpdate(string url, string filePath, CancellationToken token);
    }

    public class GAUClient : IClient
    {
        const string RealApi = "https://api.github.com";
        static readonly HttpClient Http = new HttpClient();
        readonly Assembly caller;

        /// <summary>
        /// The progress is reported as the caller's own progress class (a type named ReportStatus in the calling
        /// assembly), so a handler typed with that class receives it.
        /// </summary>
        public event ReportStatusEventHandler ReportStatus;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public GAUClient() { caller = Assembly.GetCallingAssembly(); }

        static string ApiBase
        {
            get
            {
                var b = Environment.GetEnvironmentVariable("GITHUB_API_BASE");
                return string.IsNullOrEmpty(b) ? RealApi : b.TrimEnd('/');
            }
        }

        static HttpRequestMessage Request(string url)
        {
            var req = new HttpRequestMessage(HttpMethod.Get, url);
            req.Headers.UserAgent.ParseAdd("GithubAppUpdate/1.0");
            return req;
        }

        /// <summary>The latest release at <paramref name="url"/> (an api.github.com address, sent to GITHUB_API_BASE); Nothing when there is none.</summary>
        public async Task<JSON_GetLatest> GetMeLatest_GithubV3(string url)
        {
            if (url.StartsWith(RealApi, StringComparison.OrdinalIgnoreCase)) url = ApiBase + url.Substring(RealApi.Length);
            using (var req = Request(url))
            {
                req.Headers.Accept.ParseAdd("application/vnd.github.v3+json");
                using (var resp = await Http.SendAsync(req).ConfigureAwait(false))
                {
                    if (!resp.IsSuccessStatusCode) return null;
                    return JsonConvert.DeserializeObject<JSON_GetLatest>(await resp.Content.ReadAsStringAsync().ConfigureAwait(false));
                }
            }
        }

        /// <summary>Downloads <paramref name="url"/> to <paramref name="filePath"/>, reporting progress as it goes.</summary>
        public async Task DownloadUpdate(string url, string filePath, CancellationToken token)
        {
            using (var req = Request(url))
            using (var resp = await Http.SendAsync(req, HttpCompletionOption.ResponseHeadersRead, token).ConfigureAwait(false))
            {
                resp.EnsureSuccessStatusCode();
                long total = resp.Content.Headers.ContentLength ?? -1, done = 0;
                using (var src = await resp.Content.ReadAsStreamAsync().ConfigureAwait(false))
                using (var dst = File.Create(filePath))
                {
                    var buf = new byte[81920];
                    int n;
                    while ((n = await src.ReadAsync(buf, 0, buf.Length, token).ConfigureAwait(false)) > 0)
                    {
                        await dst.WriteAsync(buf, 0, n, token).ConfigureAwait(false);
                        done += n;
                        Report(done, total, false);
                    }
                }
                Report(done, total < 0 ? done : total, true);
            }
        }

        static IEnumerable<Type> LoadableTypes(Assembly a)
        {
            if (a == null) return Enumerable.Empty<Type>();
            try { return a.GetTypes(); }
            catch (ReflectionTypeLoadException e) { return e.Types.Where(t => t != null); }
        }

        void Report(long done, long total, bool finished)
        {
            var h = ReportStatus;
            if (h == null) return;
            var values = new Dictionary<string, object>
            {
                { "ProgressPercentage", total > 0 ? (done * 100 / total).ToString() : "0" },
                { "BytesTransferred", done.ToString() },
                { "TotalBytes", total.ToString() },
                { "TextStatus", finished ? "Finished" : "Downloading" },
                { "Finished", finished },
            };
            var type = LoadableTypes(caller).FirstOrDefault(t => t.Name == "ReportStatus" && t.GetProperty("ProgressPercentage") != null && t.GetConstructor(Type.EmptyTypes) != null);
            if (type == null) return;
            var status = Activator.CreateInstance(type);
            foreach (var kv in values)
            {
                var p = type.GetProperty(kv.Key);
                if (p != null && p.CanWrite) p.SetValue(status, Convert.ChangeType(kv.Value, p.PropertyType));
            }
            h(status);
        }
    }
}
