using MediafireSDK.JSON;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Threading.Tasks;

namespace MediafireSDK
{
    /// <summary>
    /// State shared by every client (session token, credentials, connection settings) and the
    /// helpers that build, send and check the API requests.
    /// </summary>
    public static class Basic
    {
        /// <summary>API base: the MEDIAFIRE_API_BASE environment variable, else the real service. Read on each request.</summary>
        public static string ApiBase => Environment.GetEnvironmentVariable("MEDIAFIRE_API_BASE") ?? "https://www.mediafire.com/api/1.5";
        /// <summary>Upload host for large and resumable uploads; follows MEDIAFIRE_API_BASE when that is set.</summary>
        public static string UploadBase => Environment.GetEnvironmentVariable("MEDIAFIRE_API_BASE") ?? "https://ul.mediafireuserupload.com/api";

        public static string authToken { get; set; }
        public static string Email { get; set; }
        public static string Password { get; set; }

        internal static ProxyConfig m_proxy;
        internal static bool m_CloseConnection = true;
        internal static TimeSpan m_TimeOut = TimeSpan.FromMinutes(60);

        /// <summary>The settings now in force, handed on to the clients made inside the SDK.</summary>
        public static ConnectionSettings ConnectionSetting => new ConnectionSettings { Proxy = m_proxy, CloseConnection = m_CloseConnection, TimeOut = m_TimeOut };

        public static JsonSerializerSettings JSONhandler = new JsonSerializerSettings { MissingMemberHandling = MissingMemberHandling.Ignore, NullValueHandling = NullValueHandling.Ignore };

        /// <summary>Request parameters that start with the session token and the JSON response format.</summary>
        public class AuthDictionary : Dictionary<string, object>
        {
            public AuthDictionary()
            {
                Add("session_token", authToken ?? string.Empty);
                Add("response_format", "json");
            }
        }

        /// <summary>Absolute URL of an API path with its parameters as the query.</summary>
        public static string Build(string path, Dictionary<string, object> parameters) => ApiBase + path + Utilitiez.AsQueryString(parameters);

        public static async Task<HttpResponseMessage> RequestAsync(HttpMethod method, string url)
        {
            using (var client = new HtpClient(new HCHandler()))
            {
                var response = await client.SendAsync(new HttpRequestMessage(method, url)).ConfigureAwait(false);
                await response.Content.LoadIntoBufferAsync().ConfigureAwait(false);
                return response;
            }
        }

        public static bool Success(HttpResponseMessage response) => response.IsSuccessStatusCode;

        /// <summary>A cancelled request or transfer, which the clients report as status text instead of throwing.</summary>
        internal static bool Cancelled(Exception ex) => ex is OperationCanceledException || ex.Message.ToLower().Contains("a task was canceled");

        /// <summary>The service's error envelope as an exception; code 1001 when the body is no envelope.</summary>
        public static Exception ShowError(string result)
        {
            try
            {
                var err = JsonConvert.DeserializeObject<JSON_Error>(result, JSONhandler).response;
                return new MediafireException(err._ErrorMessage, err._ErrorCode);
            }
            catch (Exception) { return new MediafireException(result, 1001); }
        }

        /// <summary>Handler that applies the proxy settings.</summary>
        public class HCHandler : HttpClientHandler
        {
            public HCHandler()
            {
                AutomaticDecompression = DecompressionMethods.GZip | DecompressionMethods.Deflate;
                if (m_proxy != null && m_proxy.SetProxy)
                {
                    var proxy = new WebProxy(m_proxy.ProxyIP, m_proxy.ProxyPort);
                    if (!string.IsNullOrEmpty(m_proxy.ProxyUsername)) proxy.Credentials = new NetworkCredential(m_proxy.ProxyUsername, m_proxy.ProxyPassword);
                    Proxy = proxy;
                    UseProxy = true;
                }
            }
        }

        /// <summary>Client that applies the timeout and close-connection settings.</summary>
        public class HtpClient : HttpClient
        {
            public HtpClient(HttpMessageHandler handler) : base(handler)
            {
                Timeout = m_TimeOut;
                DefaultRequestHeaders.ConnectionClose = m_CloseConnection;
            }
        }

        /// <summary>Absolute URI of an API path with its parameters as the query.</summary>
        public class pUri : Uri
        {
            public pUri(string path, Dictionary<string, object> parameters) : base(Build(path, parameters)) { }
        }
    }

    /// <summary>Progress of an upload or download.</summary>
    public class ReportStatus
    {
        public int ProgressPercentage { get; set; }
        public long BytesTransferred { get; set; }
        public long TotalBytes { get; set; }
        public string TextStatus { get; set; }
        public bool Finished { get; set; }
    }

    public class ConnectionSettings
    {
        public ProxyConfig Proxy { get; set; }
        public bool? CloseConnection { get; set; }
        public TimeSpan? TimeOut { get; set; }
    }

    public class ProxyConfig
    {
        public bool SetProxy { get; set; }
        public string ProxyIP { get; set; }
        public int ProxyPort { get; set; }
        public string ProxyUsername { get; set; }
        public string ProxyPassword { get; set; }
    }

    public class MediafireException : Exception
    {
        public int ErrorCode { get; }
        public MediafireException(string message, int code) : base(message) => ErrorCode = code;
    }
}
