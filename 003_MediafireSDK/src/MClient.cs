/*
 * Stores the session token, credentials and connection settings in static state shared through
 * Basic, then hands out sub-clients that read that state. The constructor also starts a background
 * loop that keeps replacing the shared token with a renewed one. Because the state is shared, any
 * MClient constructed later overwrites the values that every other client uses.
 */
using MediafireSDK.JSON;
using static MediafireSDK.Utilitiez;
using Newtonsoft.Json;
using System;
using System.IO.Compression;
using System.Net;
using System.Net.Http;
using System.Net.Http.Formatting;
using System.Threading.Tasks;
using static MediafireSDK.Basic;

namespace MediafireSDK
{
    public class MClient : IClient
    {
        public MClient(string SessionToken, string _Email, string _PassWord, ConnectionSettings Settings = null)
        {
            // Both settings are process-wide, and assigning SecurityProtocol replaces the allowed
            // set, leaving only TLS 1.2.
            ServicePointManager.Expect100Continue = true;
            ServicePointManager.SecurityProtocol
                   = SecurityProtocolType.Tls12;
            authToken = SessionToken;
            Email = _Email;
            Password = _PassWord;

            // Without settings only the proxy is cleared; the close-connection and timeout values
            // keep whatever an earlier constructor call left.
            if (Settings == null)
            {
                m_proxy = null;
            }
            else
            {
                m_proxy = Settings.Proxy;
                // Missing values fall back to closing connections and a 60-minute timeout.
                m_CloseConnection = Settings.CloseConnection ?? true;
                m_TimeOut = Settings.TimeOut ?? TimeSpan.FromMinutes(60);
            }
            // An empty token skips renewal, and a new loop starts only when no earlier loop exists
            // or the earlier one has finished.
            if (!string.IsNullOrEmpty(SessionToken) && (renewLoop == null || renewLoop.IsCompleted))
            {
                // Not awaited: one loop runs in the background for the life of the process,
                // renewing the shared token every 9 minutes.
                renewLoop = RenewTokenInLOOP(TimeSpan.FromMinutes(9));
            }
        }

        /// <summary>
        /// Static, so the check above sees the loop started by any instance.
        /// </summary>
        static Task renewLoop;

        /// <summary>
        /// Each pass sends the current shared token and stores the one that comes back. A failed or
        /// empty reply is only traced, and the loop retries after the same interval, so the method
        /// never returns.
        /// </summary>
        async public Task<bool> RenewTokenInLOOP(TimeSpan interval)
        {
            while (true)
            {
                try
                {
                    var client = new AccountClient();
                    JSON_RenewToken response = await client.RenewToken(authToken);
                    if (response?.response?.session_token != null)
                        authToken = response.response.session_token;
                    else
                        System.Diagnostics.Trace.TraceError("Token renewal returned no session token.");
                }
                catch (Exception ex)
                {
                    System.Diagnostics.Trace.TraceError("Token renewal failed: " + ex);
                }
                await Task.Delay(interval);
            }
        }
        public IAccount Account => new AccountClient();

        public IData Data => new DataClient();

        public IRecycleBin RecycleBin => new RecycleBinClient();
        public IShare Share => new ShareClient();
    }
}
