// Stand-in for the two link-shortening services the program calls: the bit.ly v3 "shorten" API (_AddUrls) and
// the TinyURL create API (FuncCore). It owns every path under /shortlinks/ (set BITLY_BASE to
// BaseUrl + "/shortlinks/bitly" and TINYURL_BASE to BaseUrl + "/shortlinks/tinyurl"). Each long URL gets a short
// code; /shortlinks/s/CODE redirects to the long URL.
using System;
using System.Collections.Generic;
using System.Net;

namespace StandInServer
{
    public class ShortLinks : IService
    {
        const string Prefix = "/shortlinks/";
        /// <summary>Short code → long URL, for every link shortened so far.</summary>
        public readonly Dictionary<string, string> Links = new Dictionary<string, string>();

        public bool Handle(HttpListenerContext ctx)
        {
            string path = ctx.Request.Url.AbsolutePath;
            if (!path.StartsWith(Prefix)) return false;
            var p = Http.Params(ctx);
            switch (path.Substring(Prefix.Length))
            {
                case "bitly/v3/shorten":
                    string token, longUrl;
                    p.TryGetValue("access_token", out token); p.TryGetValue("longUrl", out longUrl);
                    if (string.IsNullOrEmpty(token)) Http.Json(ctx, 200, new { status_code = 500, status_txt = "MISSING_ARG_ACCESS_TOKEN", data = new object[0] });
                    else if (!Valid(longUrl)) Http.Json(ctx, 200, new { status_code = 500, status_txt = "INVALID_URI", data = new object[0] });
                    else Http.Json(ctx, 200, new { status_code = 200, status_txt = "OK", data = new { url = Shorten(longUrl), long_url = longUrl } });
                    return true;
                case "tinyurl/api-create.php":
                    string url;
                    p.TryGetValue("url", out url);
                    if (Valid(url)) Http.Send(ctx, 200, "text/plain", Shorten(url)); else Http.Send(ctx, 400, "text/plain", "Error");
                    return true;
            }
            if (path.StartsWith(Prefix + "s/"))
            {
                string target;
                lock (Links) Links.TryGetValue(path.Substring(Prefix.Length + 2), out target);
                if (target == null) { Http.Send(ctx, 404, "text/plain", "unknown link"); return true; }
                ctx.Response.Redirect(target);
                ctx.Response.Close();
                return true;
            }
            Http.Send(ctx, 404, "text/plain", "no route: " + path);
            return true;
        }

        static bool Valid(string url) => Uri.TryCreate(url, UriKind.Absolute, out var u) && (u.Scheme == "http" || u.Scheme == "https");

        string Shorten(string longUrl)
        {
            lock (Links)
            {
                string code = (Links.Count + 1).ToString("x") + Guid.NewGuid().ToString("N").Substring(0, 5);
                Links[code] = longUrl;
                return Server.Current.BaseUrl + Prefix + "s/" + code;
            }
        }
    }
}
