/*
 * Supplies the fixture shared by every test in the "StandIn" collection: one local Server on a
 * free port, whose URL reaches the SDK through the MEDIAFIRE_API_BASE environment variable. It
 * also gives each test a freshly signed-in account and helpers for text and bytes. Parallel test
 * runs are switched off for the assembly, so tests take turns on the one server and the one
 * process-wide variable.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Threading.Tasks;
using StandInServer;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace MediafireSDK.Tests
{
    /// <summary>One stand-in server for all tests; the SDK reaches it through MEDIAFIRE_API_BASE.</summary>
    public sealed class StandIn : IDisposable
    {
        public readonly Server Server = new Server(Server.FreePort());
        public MediaFireService Service => Server.Get<MediaFireService>();

        /// <summary>
        /// Set in the constructor, before any test builds a client, with /api/1.5 appended to the
        /// server's base URL.
        /// </summary>
        public StandIn() => Environment.SetEnvironmentVariable("MEDIAFIRE_API_BASE", Server.BaseUrl + "/api/1.5");

        public void Dispose() => Server.Dispose();

        /// <summary>A new account of its own, signed in as the program does it.</summary>
        public async Task<(MClient client, MfAccount account)> SignIn()
        {
            // Eight hex characters of a new GUID give each call its own email, so accounts never
            // collide on the shared server.
            string email = Guid.NewGuid().ToString("N").Substring(0, 8) + "@example.com";
            var account = Service.AddAccount(email, "secret", "Ann", "Lee");
            // The session token comes from a real token call with the password just registered.
            var token = await Authentication.Get10MinToken(email, "secret");
            var settings = new ConnectionSettings { CloseConnection = true, TimeOut = TimeSpan.FromMinutes(1), Proxy = new ProxyConfig { SetProxy = false } };
            return (new MClient(token.response.session_token, email, "secret", settings), account);
        }

        public static byte[] Bytes(string text) => Encoding.UTF8.GetBytes(text);
        public static string Text(MfFile file) => Encoding.UTF8.GetString(file.Data);
    }

    [CollectionDefinition("StandIn")]
    public class StandInCollection : ICollectionFixture<StandIn> { }

    /// <summary>Records progress reports as they are made.</summary>
    public class ProgressLog : IProgress<ReportStatus>
    {
        public readonly List<ReportStatus> Reports = new List<ReportStatus>();
        public Action<ReportStatus> OnReport;
        /// <summary>
        /// The lock keeps the list intact when reports arrive from several threads; OnReport runs
        /// after the add, outside the lock.
        /// </summary>
        public void Report(ReportStatus value) { lock (Reports) Reports.Add(value); OnReport?.Invoke(value); }
    }
}
