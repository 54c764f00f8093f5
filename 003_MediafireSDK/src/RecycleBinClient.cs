/*
 * Lists and empties the trash through the device endpoints. Every method builds an AuthDictionary
 * of query values and sends a GET through Basic.RequestAsync. It reads the body before checking
 * the status, so ShowError can build the exception from that body, and only then deserializes with
 * the shared JSONhandler.
 */
using MediafireSDK.JSON;
using static MediafireSDK.Utilitiez;
using Newtonsoft.Json;
using System.Net.Http;
using System.Threading.Tasks;
using static MediafireSDK.Basic;

namespace MediafireSDK
{
    public class RecycleBinClient : IRecycleBin
    {
        /// <summary>
        /// Offset is sent as chunk and defaults to 1. GetCountersOnly becomes data_only with the
        /// value yes or no.
        /// </summary>
        public async Task<JSON_ListRecycleBin> ListFiles(bool GetCountersOnly = false, int Offset = 1)
        {
            AuthDictionary parameters = new AuthDictionary()
            {
                {"content_type" , FilesFoldersEnum.files.ToString() },
                {"chunk" , Offset.ToString() },
                {"data_only" , GetCountersOnly ? "yes" : "no" }
            };
            var response = await RequestAsync(HttpMethod.Get, Build("/device/get_trash.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_ListRecycleBin>(result, JSONhandler);
        }

        /// <summary>
        /// Same request as ListFiles, with content_type set to folders.
        /// </summary>
        public async Task<JSON_ListRecycleBin> ListFolders(bool GetCountersOnly = false, int Offset = 1)
        {
            AuthDictionary parameters = new AuthDictionary()
            {
                {"content_type" , FilesFoldersEnum.folders.ToString() },
                {"chunk" , Offset.ToString() },
                {"data_only" , GetCountersOnly ? "yes" : "no" }
            };
            var response = await RequestAsync(HttpMethod.Get, Build("/device/get_trash.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_ListRecycleBin>(result, JSONhandler);
        }

        public async Task<bool> Empty()
        {
            // The dictionary is empty apart from whatever AuthDictionary adds itself.
            var response = await RequestAsync(HttpMethod.Get, Build("/device/empty_trash.php", new AuthDictionary()));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);
            // A failure throws above, so the result is true whenever the method returns.
            return true;
        }
    }
}
