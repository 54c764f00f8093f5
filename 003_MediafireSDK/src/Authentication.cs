using MediafireSDK.JSON;
using Newtonsoft.Json;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading.Tasks;

namespace MediafireSDK
{
    /// <summary>Signing in: a session token from the user's email and password.</summary>
    public static class Authentication
    {
        /// <summary>The application id that Utilitiez.Signature signs with.</summary>
        const string ApplicationID = "YOUR_APP_ID";

        /// <summary>A session token that lives about ten minutes; MClient renews it.</summary>
        public static async Task<JSON_GetSessionToken> Get10MinToken(string email, string password)
        {
            var parameters = new Dictionary<string, object>
            {
                { "email", email },
                { "password", password },
                { "application_id", ApplicationID },
                { "signature", Utilitiez.Signature(email, password) },
                { "response_format", "json" },
            };
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/user/get_session_token.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return JsonConvert.DeserializeObject<JSON_GetSessionToken>(result, Basic.JSONhandler);
        }
    }
}
