/*
 * Runs searches and listings against the account root, which this code addresses with an empty
 * folder key. Search calls folder/search.php and splits the mixed results array into separate file
 * and folder lists by each entry's type. ListFolders and ListFiles call folder/get_content.php
 * with the empty key. The four privacy listings hand off to ShareClient through a new MClient,
 * again with an empty folder ID. All direct requests share Basic's URL builder, success check and
 * error builder.
 */
using MediafireSDK.JSON;
using static MediafireSDK.Utilitiez;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System.Linq;
using System.Net.Http;
using System.Threading.Tasks;

namespace MediafireSDK
{
    public class RootClient : IRoot
    {
        /// <summary>
        /// The root is addressed by an empty string, the same folder_key that every method below
        /// sends.
        /// </summary>
        public string RootID => string.Empty;

        public async Task<JSON_SearchRoot> Search(string SearchKeyword, FilesFilterEnum? Filter = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            // A null keyword throws NullReferenceException here. One shorter than 3 characters,
            // such as "ab", throws MediafireException with code 129 before any request is made.
            if (SearchKeyword.Length < 3)
            {
                throw new MediafireException("The search term must be at least 3 characters in length", 129);
            }

            // Limit goes out as chunk_size and Offset as chunk; a null Filter puts an empty filter
            // value in the parameters.
            Basic.AuthDictionary parameters = new Basic.AuthDictionary()
            {
                {"search_text" , SearchKeyword },
                {"search_all" , "yes" },
                {"filter" , Filter.HasValue?Filter.ToString():string.Empty },
                {"chunk" , Offset},
                {"order_direction" , Sort.ToString() },
                {"chunk_size" , Limit },
                {"details" , "yes" },
                {"folder_key" , string.Empty}
            };
            // An empty folder_key is appended to the built URL in addition to the dictionary
            // entry.
            var response = await Basic.RequestAsync(HttpMethod.Get
                , Basic.Build("/folder/search.php", parameters) + "&folder_key=");

            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (Basic.Success(response))
            {
                // If the body has no response or results token, the chained SelectToken gets null
                // and this line throws NullReferenceException.
                var arry = JObject.Parse(result).SelectToken("response").SelectToken("results").ToArray();

                // Entries whose type is neither file nor folder end up in neither list.
                var fileLst = arry
                    .Where(x => x.Value<string>("type") == "file")
                    .Select(x => x.ToObject<JSON_FileMetadata>())
                    .ToList();

                var folderLst = arry
                    .Where(x => x.Value<string>("type") == "folder")
                    .Select(x => x.ToObject<JSON_FolderMetadata>())
                    .ToList();

                // The whole body is deserialized for its remaining fields, then both lists are
                // replaced with the typed ones built above. For example, results of file, folder,
                // file give FilesList two entries and FoldersList one.
                var fin = JsonConvert.DeserializeObject<JSON_SearchRoot>(result, Basic.JSONhandler);
                fin.response.FilesList = fileLst;
                fin.response.FoldersList = folderLst;
                return fin;
            }
            else throw Basic.ShowError(result);
        }

        /// <summary>
        /// Folder listing of the root; a null filter or order puts an empty value for that
        /// parameter in the dictionary.
        /// </summary>
        public async Task<JSON_ListFolder> ListFolders(FoldersFilterEnum? FoldersFilter = null, FoldersOrderByEnum? FoldersOrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            Basic.AuthDictionary parameters = new Basic.AuthDictionary()
            {
                {"folder_key" , string.Empty },
                {"content_type" , FilesFoldersEnum.folders.ToString() },
                {"filter" , FoldersFilter.HasValue?FoldersFilter.Value.ToString():string.Empty },
                {"order_by" , FoldersOrderBy.HasValue?FoldersOrderBy.Value.ToString():string.Empty },
                {"order_direction" , Sort.ToString() },
                {"chunk" , Offset },
                {"chunk_size" , Limit },
                {"details" , "yes" }
            };
            var response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/folder/get_content.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Basic.Success(response)) throw Basic.ShowError(result);

            return JsonConvert.DeserializeObject<JSON_ListFolder>(result, Basic.JSONhandler);
        }

        /// <summary>
        /// Same request as ListFolders, with content_type files and the file filter and ordering
        /// enums.
        /// </summary>
        public async Task<JSON_ListFolder> ListFiles(FilesFilterEnum? FilesFilter = null, FilesOrderByEnum? FilesOrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            Basic.AuthDictionary parameters = new Basic.AuthDictionary()
            {
                {"folder_key" , string.Empty },
                {"content_type" , FilesFoldersEnum.files.ToString() },
                {"filter" , FilesFilter.HasValue?FilesFilter.Value.ToString():string.Empty },
                {"order_by" , FilesOrderBy.HasValue?FilesOrderBy.Value.ToString():string.Empty },
                {"order_direction" , Sort.ToString() },
                {"chunk" , Offset },
                {"chunk_size" , Limit },
                {"details" , "yes" }
            };
            var response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/folder/get_content.php", parameters));
            var result = await response.Content.ReadAsStringAsync();

            // check if it was a failure request ,,, else return their value
            if (!Basic.Success(response)) throw Basic.ShowError(result);

            return JsonConvert.DeserializeObject<JSON_ListFolder>(result, Basic.JSONhandler);
        }

        public async Task<JSON_ListFolder> ListPrivateFiles(FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            // Building MClient here writes the current shared credentials back into Basic and may
            // start the renewal loop if none is running. The empty FolderID targets the root.
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);

            return await clint.Share.ListPrivateFiles(string.Empty, OrderBy, Sort, Limit, Offset);
        }

        public async Task<JSON_ListFolder> ListPrivateFolders(FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            // Same hand-off as ListPrivateFiles, landing on ShareClient's folder listing with the
            // private filter.
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);

            return await clint.Share.ListPrivateFolders(string.Empty, OrderBy, Sort, Limit, Offset);
        }

        public async Task<JSON_ListFolder> ListPublicFiles(FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            // Same hand-off, landing on ShareClient's file listing with the public filter.
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);

            return await clint.Share.ListPublicFiles(string.Empty, OrderBy, Sort, Limit, Offset);
        }

        public async Task<JSON_ListFolder> ListPublicFolders(FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);

            return await clint.Share.ListPublicFolders(string.Empty, OrderBy, Sort, Limit, Offset);
        }
    }
}
