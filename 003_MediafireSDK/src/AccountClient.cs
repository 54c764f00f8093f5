using MediafireSDK.JSON;
using Newtonsoft.Json;
using System.Net.Http;
using System.Threading.Tasks;
using static MediafireSDK.Basic;
using static MediafireSDK.Utilitiez;

namespace MediafireSDK
{
    public class AccountClient : IAccount
    {
        async Task<T> Get<T>(string path, AuthDictionary parameters = null)
        {
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build(path, parameters ?? new AuthDictionary()));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);
            return JsonConvert.DeserializeObject<T>(result, JSONhandler);
        }

        public Task<JSON_GetActionToken> GetActionToken(ActionTypeEnum ActionType)
            => Get<JSON_GetActionToken>("/user/get_action_token.php", new AuthDictionary { { "type", ActionType.ToString() } });

        public async Task<bool> RevokeActionToken(string ActionToken)
        {
            await Get<JSON_NoResponse>("/user/destroy_action_token.php", new AuthDictionary { { "action_token", ActionToken } });
            return true;
        }

        public Task<JSON_UserInfo> UserInfo() => Get<JSON_UserInfo>("/user/get_info.php");

        public Task<JSON_SpaceQuota> SpaceQuota() => Get<JSON_SpaceQuota>("/user/get_limits.php");

        public Task<JSON_UserSettings> UserSettings() => Get<JSON_UserSettings>("/user/get_settings.php");

        public Task<JSON_RenewToken> RenewToken() => RenewToken(authToken);

        public Task<JSON_RenewToken> RenewToken(string SessionToken)
        {
            var parameters = new AuthDictionary();
            parameters["session_token"] = SessionToken;
            return Get<JSON_RenewToken>("/user/renew_session_token.php", parameters);
        }
    }
}
