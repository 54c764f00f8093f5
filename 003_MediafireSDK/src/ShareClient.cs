/*
 * Changes privacy on folders and files, fetches file links and one-time download URLs, and lists a
 * folder's private or public files and folders. Every direct call builds an AuthDictionary and
 * sends a GET to a Build URL through Basic.RequestAsync. It reads the body, throws ShowError's
 * exception when Success fails, and deserializes the body with the shared JSONhandler.
 * GetFilesLinks makes no request of its own: it joins its IDs and reuses GetFileLinks through a
 * new MClient. The four listing methods send the same get_content.php request and differ only in
 * content_type and filter.
 */
using MediafireSDK.JSON;
using static MediafireSDK.Utilitiez;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Threading.Tasks;
using static MediafireSDK.Basic;

namespace MediafireSDK
{
    public class ShareClient : IShare
    {
        public async Task<JSON_MoveFolder> ChangeFolderPrivacy(string FolderID, PrivacyEnum Privacy)
        {
            // privacy_recursive is always sent as yes, and callers have no parameter to send no.
            AuthDictionary parameters = new AuthDictionary()
            {
                {"folder_key" , FolderID },
                {"privacy" , Privacy.ToString() },
                {"privacy_recursive" , "yes" },
            };
            // Folder privacy goes to the folder update endpoint keyed by folder_key, while files
            // go to the file endpoint below.
            var response = await RequestAsync(HttpMethod.Get, Build("/folder/update.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_MoveFolder>(result, Basic.JSONhandler);
        }

        public async Task<JSON_MoveFolder> ChangeFilePrivacy(string FileID, PrivacyEnum Privacy)
        {
            // Files are addressed by quick_key and get no recursive flag.
            AuthDictionary parameters = new AuthDictionary()
            {
                {"quick_key" , FileID },
                { "privacy", Privacy.ToString() }
            };
            var response = await RequestAsync(HttpMethod.Get, Build("/file/update.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            // Both privacy methods read their reply as JSON_MoveFolder.
            return JsonConvert.DeserializeObject<JSON_MoveFolder>(result, Basic.JSONhandler);
        }

        public async Task<JSON_GetFileLinks> GetFileLinks(string FileID, LinkTypeEnum? LinkToGet = null)
        {
            // A null LinkToGet puts an empty link_type into the parameters.
            AuthDictionary parameters = new AuthDictionary()
            {
                {"quick_key", FileID},
                { "link_type", LinkToGet.HasValue ? LinkToGet.Value.ToString() : string.Empty }
            };
            var response = await RequestAsync(HttpMethod.Get, Build("/file/get_links.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_GetFileLinks>(result, Basic.JSONhandler);
        }
        public async Task<JSON_GetFileLinks> GetFilesLinks(List<string> FilesID, LinkTypeEnum? LinkToGet = null)
        {
            // IDs {"k1","k2"} become quick_key "k1,k2" in one GetFileLinks call. An empty list
            // gives an empty key, and a null list makes string.Join throw ArgumentNullException.
            // The new MClient also writes the shared credentials back into Basic.
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);

            return await clint.Share.GetFileLinks(string.Join(",", FilesID), LinkToGet);
        }

        public async Task<JSON_GetFileMetadata> GetFileOneTimeUseUrl(string FileID, bool DestroyAfterUse = false, TimeSpan? UrlValidFor = null)
        {
            // DestroyAfterUse becomes burn_after_use with the value yes or no. The validity span
            // is sent in minutes: a 2-hour TimeSpan gives "120", while a null span leaves duration
            // empty.
            AuthDictionary parameters = new AuthDictionary()
            {
                {"quick_key" , FileID},
                { "burn_after_use", DestroyAfterUse ? "yes" : "no" },
                { "duration", UrlValidFor.HasValue ? UrlValidFor.Value.TotalMinutes.ToString() : string.Empty }
            };
            var response = await RequestAsync(HttpMethod.Get, Build("/file/one_time_download.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_GetFileMetadata>(result, Basic.JSONhandler);
        }

        /// <summary>
        /// Lists files in FolderID with the private filter; an empty FolderID is what RootClient
        /// passes for the root. Offset goes out as chunk and Limit as chunk_size, both converted to
        /// strings.
        /// </summary>
        public async Task<JSON_ListFolder> ListPrivateFiles(string FolderID, FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            AuthDictionary parameters = new AuthDictionary()
            {
                {"folder_key" , FolderID },
                {"content_type" , FilesFoldersEnum.files.ToString() },
                {"filter" , FilesFilterEnum.@private.ToString() },
                {"order_by" , OrderBy.HasValue?OrderBy.Value.ToString():string.Empty },
                {"order_direction" , Sort.ToString() },
                {"chunk" , Offset.ToString() },
                {"chunk_size" , Limit .ToString()},
                {"details" , "yes" }
            };
            var response = await RequestAsync(HttpMethod.Get, Build("/folder/get_content.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            // The reply has the same JSON_ListFolder shape as RootClient's own listings, which
            // lets RootClient return it directly.
            return JsonConvert.DeserializeObject<JSON_ListFolder>(result, Basic.JSONhandler);
        }

        /// <summary>
        /// Same request as ListPrivateFiles, with content_type set to folders.
        /// </summary>
        public async Task<JSON_ListFolder> ListPrivateFolders(string FolderID, FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            AuthDictionary parameters = new AuthDictionary()
            {
                {"folder_key" , FolderID },
                {"content_type" , FilesFoldersEnum.folders.ToString() },
                {"filter" , FilesFilterEnum.@private.ToString() },
                {"order_by" , OrderBy.HasValue?OrderBy.Value.ToString():string.Empty },
                {"order_direction" , Sort.ToString() },
                {"chunk" , Offset.ToString() },
                {"chunk_size" , Limit .ToString()},
                {"details" , "yes" }
            };
            var response = await RequestAsync(HttpMethod.Get, Build("/folder/get_content.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_ListFolder>(result, Basic.JSONhandler);
        }

        /// <summary>
        /// Same request as ListPrivateFiles, with the public filter instead of the private one.
        /// </summary>
        public async Task<JSON_ListFolder> ListPublicFiles(string FolderID, FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            AuthDictionary parameters = new AuthDictionary()
            {
                {"folder_key" , FolderID },
                {"content_type" , FilesFoldersEnum.files.ToString() },
                {"filter" , FilesFilterEnum.@public.ToString() },
                {"order_by" , OrderBy.HasValue?OrderBy.Value.ToString():string.Empty },
                {"order_direction" , Sort.ToString() },
                {"chunk" , Offset.ToString() },
                {"chunk_size" , Limit .ToString()},
                {"details" , "yes" }
            };
            var response = await RequestAsync(HttpMethod.Get, Build("/folder/get_content.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_ListFolder>(result, Basic.JSONhandler);
        }

        /// <summary>
        /// Same request as ListPublicFiles, with content_type set to folders, so the filter stays
        /// public and only folders are requested.
        /// </summary>
        public async Task<JSON_ListFolder> ListPublicFolders(string FolderID, FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            AuthDictionary parameters = new AuthDictionary()
            {
                {"folder_key" , FolderID },
                {"content_type" , FilesFoldersEnum.folders.ToString() },
                {"filter" , FilesFilterEnum.@public.ToString() },
                {"order_by" , OrderBy.HasValue?OrderBy.Value.ToString():string.Empty },
                {"order_direction" , Sort.ToString() },
                {"chunk" , Offset.ToString() },
                {"chunk_size" , Limit .ToString()},
                {"details" , "yes" }
            };
            var response = await RequestAsync(HttpMethod.Get, Build("/folder/get_content.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_ListFolder>(result, Basic.JSONhandler);
        }
    }
}
