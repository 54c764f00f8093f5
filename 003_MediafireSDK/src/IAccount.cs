using MediafireSDK.JSON;
using System.Threading.Tasks;

namespace MediafireSDK
{
    /// <summary>
    /// Account-level operations; each returns the reply typed as its response wrapper.
    /// </summary>
    public interface IAccount
    {
        /// <summary>
        /// Get an action token to call the API functions that require an action token to call. There are two types supported, upload and image, 
        /// and tokens are only valid for specific actions
        /// </summary>
        /// <param name="ActionType"></param>
        /// <returns></returns>
        Task<JSON_GetActionToken> GetActionToken(Utilitiez.ActionTypeEnum ActionType);

        /// <summary>
        /// Destory / Revokes an application-level action token (if compromised by viruses, worms, etc).
        /// </summary>
        /// <param name="ActionToken"></param>
        /// <returns></returns>
        Task<bool> RevokeActionToken(string ActionToken);

        /// <summary>
        /// Returns information about the account.
        /// </summary>
        /// <returns></returns>
        Task<JSON_UserInfo> UserInfo();

        /// <summary>
        /// Space Quota Info.
        /// </summary>
        /// <returns></returns>
        Task<JSON_SpaceQuota> SpaceQuota();

        /// <summary>
        /// User Settings - Exposes user configuration options for the MediaFire client.
        /// </summary>
        /// <returns></returns>
        Task<JSON_UserSettings> UserSettings();

        /// <summary>
        /// Creates a new session token keeping the same signature_key generating a new signature
        /// </summary>
        /// <returns></returns>
        Task<JSON_RenewToken> RenewToken();

        /// <summary>
        /// Creates a new session token keeping the same signature_key generating a new signature
        /// </summary>
        /// <returns></returns>
        Task<JSON_RenewToken> RenewToken(string SessionToken);
    }
}
