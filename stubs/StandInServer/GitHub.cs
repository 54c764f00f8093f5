// Stand-in for the GitHub releases API as the release updater (stubs/GithubAppUpdate) calls it. It owns every path
// under /github/ (set GITHUB_API_BASE to BaseUrl + "/github"): GET repos/OWNER/REPO/releases/latest answers the
// release set for that repository (404 when none), and GET download/OWNER/REPO/TAG/NAME serves its asset's bytes.
using System;
using System.Collections.Generic;
using System.Net;

namespace StandInServer
{
    public class GitHubService : IService
    {
        const string Prefix = "/github/";

        public class Release { public string Tag, AssetName; public byte[] Asset; }

        readonly Dictionary<string, Release> releases = new Dictionary<string, Release>(StringComparer.OrdinalIgnoreCase);

        /// <summary>Makes this the latest release of OWNER/REPO, with one asset.</summary>
        public void SetRelease(string owner, string repo, string tag, string assetName, byte[] asset)
        {
            lock (releases) releases[owner + "/" + repo] = new Release { Tag = tag, AssetName = assetName, Asset = asset };
        }

        public bool Handle(HttpListenerContext ctx)
        {
            var path = ctx.Request.Url.AbsolutePath;
            if (!path.StartsWith(Prefix)) return false;
            var parts = path.Substring(Prefix.Length).Split('/');
            Release r = null;
            if (parts.Length >= 3) lock (releases) releases.TryGetValue(parts[1] + "/" + parts[2], out r);
            if (parts.Length == 5 && parts[0] == "repos" && parts[3] == "releases" && parts[4] == "latest" && r != null)
            {
                var url = Server.Current.BaseUrl + Prefix + "download/" + parts[1] + "/" + parts[2] + "/" + Uri.EscapeDataString(r.Tag) + "/" + Uri.EscapeDataString(r.AssetName);
                Http.Json(ctx, 200, new { tag_name = r.Tag, assets = new[] { new { name = r.AssetName, size = r.Asset.Length, browser_download_url = url } } });
            }
            else if (parts.Length == 5 && parts[0] == "download" && r != null && Uri.UnescapeDataString(parts[3]) == r.Tag && Uri.UnescapeDataString(parts[4]) == r.AssetName)
                Http.Send(ctx, 200, "application/octet-stream", r.Asset);
            else
                Http.Json(ctx, 404, new { message = "Not Found" });
            return true;
        }
    }
}
