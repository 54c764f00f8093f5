/*
 * Wraps one remote folder, fixed by the key passed to the constructor, and offers listing, search,
 * create, copy, move, trash, purge, rename, metadata and upload calls on it. Most methods fill an
 * AuthDictionary with that key and their options, send a GET through Build and RequestAsync, and
 * read the body as text. When Success fails they throw whatever ShowError returns; otherwise they
 * deserialize with JSONhandler. The three local uploads instead fetch an upload action token from
 * AccountClient and POST through their own HtpClient, whose ProgressMessageHandler feeds the
 * caller's progress reporter; they revoke the token once a response arrives and turn failures into
 * MediafireException. The name searches refuse terms under three characters before any request is
 * made.
 */
#pragma warning disable 1998
using System;
using System.Collections.Generic;
using System.IO;
using System.Security.Cryptography;
using System.Net.Http;
using System.Net.Http.Handlers;
using System.Net.Http.Headers;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using MediafireSDK.JSON;
using static MediafireSDK.Utilitiez;
using static MediafireSDK.Basic;

namespace MediafireSDK
{
    /// <summary>
    /// Holds no state beyond the folder key, which is set once, so one instance can be reused for
    /// any number of calls on the same folder; a different folder needs a new instance.
    /// </summary>
    public class FolderClient : IFolder
    {
        /// <summary>
        /// Key of the folder that every request targets. It is sent as folder_key, parent_key or
        /// folder_key_src depending on the call, and only the constructor assigns it.
        /// </summary>
        private string FolderID { get; set; }
        public FolderClient(string FolderID) => this.FolderID = FolderID;

        #region List
        /// <summary>
        /// Lists the subfolders of this folder, one page at a time. Offset is sent as the chunk
        /// number and Limit as chunk_size, so Offset picks a page and not an item position: Offset
        /// 2 with Limit 1000 sends chunk=2 and chunk_size=1000. details=yes is always sent.
        /// </summary>
        public async Task<JSON_ListFolder> ListFolders(FoldersFilterEnum? FoldersFilter = null, FoldersOrderByEnum? FoldersOrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "folder_key", FolderID },
                { "content_type", FilesFoldersEnum.folders.ToString() },
                { "filter", FoldersFilter != null ? FoldersFilter.ToString() : string.Empty },
                { "order_by", FoldersOrderBy != null ? FoldersOrderBy.ToString() : string.Empty },
                { "order_direction", Sort.ToString() },
                { "chunk", Offset.ToString() },
                { "chunk_size", Limit.ToString() },
                { "details", "yes" },
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/get_content.php", parameters));
            // The body is read before the status check so that the error text can reach ShowError
            // when the call fails.
            string result = await response.Content.ReadAsStringAsync();
            // ShowError builds the exception from the raw body and this method throws it, so a
            // failed call never reaches deserialization.
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_ListFolder>(result, JSONhandler);
        }

        /// <summary>
        /// Sends the same request as ListFolders except that content_type is files and the filter
        /// and order use the file enums. The reply is read into the same JSON_ListFolder type, with
        /// the same chunk paging.
        /// </summary>
        public async Task<JSON_ListFolder> ListFiles(FilesFilterEnum? FilesFilter = null, FilesOrderByEnum? FilesOrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "folder_key", FolderID },
                { "content_type", FilesFoldersEnum.files.ToString() },
                { "filter", FilesFilter != null ? FilesFilter.ToString() : string.Empty },
                { "order_by", FilesOrderBy != null ? FilesOrderBy.ToString() : string.Empty },
                { "order_direction", Sort.ToString() },
                { "chunk", Offset.ToString() },
                { "chunk_size", Limit.ToString() },
                { "details", "yes" },
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/get_content.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_ListFolder>(result, JSONhandler);
        }
        #endregion List

        #region Search
        /// <summary>
        /// Searches this folder for SearchKeyword and splits the mixed results into typed file and
        /// folder lists. The length check runs before any request: a two-character term throws
        /// MediafireException with code 129, and a null term throws NullReferenceException when
        /// Length is read.
        /// </summary>
        public async Task<JSON_SearchRoot> Search(string SearchKeyword, FilesFilterEnum? Filter = null, bool IncludeTrash = false, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1)
        {
            if (SearchKeyword.Length < 3)
            {
                throw new MediafireException("The search term must be at least 3 characters in length", 129);
            }

            AuthDictionary parameters = new AuthDictionary
            {
                { "folder_key", FolderID },
                { "search_text", SearchKeyword },
                { "device_id", IncludeTrash ? "-1" : string.Empty },
                { "filter", Filter != null ? Filter.ToString() : string.Empty },
                { "order_direction", Sort.ToString() },
                { "chunk", Offset.ToString() },
                { "chunk_size", Limit.ToString() },
                { "details", "yes" },
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/search.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            // Unlike the other calls, this one tests for success first and throws at the end; the
            // outcome for a failed call is the same.
            if (Success(response))
            {
                // Reads response.results straight from the raw JSON, so each element can be mapped
                // by its own type field rather than through the typed model.
                JToken[] arry = JObject.Parse(result).SelectToken("response").SelectToken("results").ToArray();

                // An element whose type is file goes to the file list, and one whose type is
                // folder goes to the folder list; any other type goes to neither. Three results
                // typed file, folder and something else therefore yield one entry in each list.
                // These ToObject calls use default serializer settings, not JSONhandler.
                List<JSON_FileMetadata> fileLst = arry.Where(x => x.Value<string>("type") == "file").Select(x => x.ToObject<JSON_FileMetadata>()).ToList();
                List<JSON_FolderMetadata> folderLst = arry.Where(x => x.Value<string>("type") == "folder").Select(x => x.ToObject<JSON_FolderMetadata>()).ToList();
                // The whole reply is still deserialized for its other fields; the two typed lists
                // then replace whatever FilesList and FoldersList held after that step.
                JSON_SearchRoot fin = JsonConvert.DeserializeObject<JSON_SearchRoot>(result, JSONhandler);
                fin.response.FilesList = fileLst;
                fin.response.FoldersList = folderLst;

                return fin;
            }
            throw ShowError(result);
        }
        #endregion Search

        #region Create
        /// <summary>
        /// Creates a child folder named FolderName inside this folder, whose key is sent as
        /// parent_key. AutoRename maps to allow_duplicate_name yes or no; nothing else here handles
        /// a name clash.
        /// </summary>
        public async Task<JSON_CreateNewFolder> Create(string FolderName, bool AutoRename)
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "parent_key", FolderID },
                { "allow_duplicate_name", AutoRename ? "yes" : "no" },
                { "foldername", FolderName },
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/create.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_CreateNewFolder>(result, JSONhandler);
        }
        #endregion Create

        #region Copy
        /// <summary>
        /// Copies this folder, sent as folder_key_src, into DestinationFolderID, sent as
        /// folder_key_dst; neither key is checked locally.
        /// </summary>
        public async Task<JSON_CopyFolder> Copy(string DestinationFolderID)
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "folder_key_src", FolderID },
                { "folder_key_dst", DestinationFolderID },
            };

            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/copy.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_CopyFolder>(result, JSONhandler);
        }
        #endregion Copy

        #region Move
        public async Task<JSON_MoveFolder> Move(string DestinationFolderID)
        {
            // Built with Add calls instead of an initializer. The request has the same shape as
            // Copy's, and only the endpoint differs.
            AuthDictionary parameters = new AuthDictionary();
            parameters.Add("folder_key_src", FolderID);
            parameters.Add("folder_key_dst", DestinationFolderID);

            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/move.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_MoveFolder>(result, JSONhandler);
        }
        #endregion Move

        #region Delete
        /// <summary>
        /// Delete goes to purge.php while Trash goes to delete.php, so keep each endpoint paired
        /// with its method name when editing. The reply is read as JSON_MoveFolder.
        /// </summary>
        public async Task<JSON_MoveFolder> Delete()
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "folder_key", FolderID }
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/purge.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_MoveFolder>(result, JSONhandler);
        }
        #endregion Delete

        #region Trash
        /// <summary>
        /// Sends this folder to delete.php and reads the reply as JSON_CopyFolder, the same type
        /// that Copy returns.
        /// </summary>
        public async Task<JSON_CopyFolder> Trash()
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "folder_key", FolderID }
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/delete.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_CopyFolder>(result, JSONhandler);
        }
        #endregion Trash

        #region ReName
        /// <summary>
        /// Renames this folder through update.php, passing only foldername; no length or character
        /// check is made before the request.
        /// </summary>
        public async Task<JSON_MoveFolder> Rename(string RenameTo)
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "folder_key", FolderID },
                { "foldername", RenameTo }
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/update.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_MoveFolder>(result, JSONhandler);
        }
        #endregion ReName

        #region Metadata
        /// <summary>
        /// Fetches this folder's own details from get_info.php, sending details=yes as the listing
        /// calls do.
        /// </summary>
        public async Task<JSON_GetFolderMetadata> Metadata()
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "folder_key", FolderID },
                { "details", "yes" },
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/get_info.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_GetFolderMetadata>(result, JSONhandler);
        }
        #endregion Metadata

        #region Folder Exists by Name
        /// <summary>
        /// Answers whether a folder named Foldername is found from this folder. search_all is
        /// always yes here, whereas GetFolderMetadataByFoldername lets the caller choose, and the
        /// search is limited to folders. Names shorter than three characters are refused with code
        /// 129 before any request.
        /// </summary>
        public async Task<bool> Exists(string Foldername)
        {
            if (Foldername.Length < 3)
            {
                throw new MediafireException("The search term must be at least 3 characters in length", 129);
            }

            AuthDictionary parameters = new AuthDictionary
            {
                { "search_all", "yes" },
                { "search_text", Foldername },
                { "folder_key", FolderID },
                { "filter", "folders" },
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/search.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            // Only the inner response object is kept. The searched name is stored on it before
            // Exists is read from that same object.
            JSON_CheckIfFolderExist_Response found = JsonConvert.DeserializeObject<JSON_CheckIfFolderExist>(result, JSONhandler).response;
            found.FolderNameToCheck = Foldername;
            return found.Exists;
        }
        #endregion Folder Exists by Name

        #region Upload

        //More read about file upload here: http://www.mediafire.com/developers/core_api/1.5/upload/

        #region Upload Normal
        public async Task<JSON_UploadLocalFile> Upload(object FileToUP, UploadTypes TheUpType, string Filename = null, IfAlreadyExist WhatIfFileAlreadyExists = IfAlreadyExist.keep, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            // Each upload obtains its own upload action token, sends it below as session_token and
            // revokes it once the server answers. This awaited call happens before the try, so a
            // failure here propagates unwrapped and nothing is reported to ReportCls.
            AccountClient aclnt = new AccountClient();
            string Action_Token = (await aclnt.GetActionToken(ActionTypeEnum.upload)).response.action_token;

            // A plain dictionary, not AuthDictionary, carries the action token explicitly. mtime
            // is DateTime.UtcNow formatted by ToString, so its text follows the current thread
            // culture. action_on_duplicate sends the IfAlreadyExist member name, which is keep by
            // default.
            Dictionary<string, object> parameters = new Dictionary<string, object>
            {
                { "session_token", Action_Token },
                { "response_format", "json" },
                { "folder_key", FolderID },
                { "action_on_duplicate", WhatIfFileAlreadyExists.ToString() },
                { "mtime", DateTime.UtcNow.ToString() }
            };

            // A missing reporter is replaced by a Progress<ReportStatus> with no handler, so the
            // Report calls below need no null checks.
            ReportCls = ReportCls ?? new Progress<ReportStatus>();
            ReportCls.Report(new ReportStatus { Finished = false, TextStatus = "Initializing..." });

            try
            {
                // ProgressMessageHandler wraps HCHandler and raises HttpSendProgress while the
                // request body is written. Each event becomes an Uploading report, and an unknown
                // total length is reported as 0 TotalBytes.
                ProgressMessageHandler progressHandler = new ProgressMessageHandler(new HCHandler());
                progressHandler.HttpSendProgress += (sender, e) =>
                {
                    ReportCls.Report(new ReportStatus { ProgressPercentage = e.ProgressPercentage, BytesTransferred = e.BytesTransferred, TotalBytes = e.TotalBytes ?? 0, TextStatus = "Uploading..." });
                };

                // Each upload gets its own client, disposed when the upload finishes, so the x-
                // headers added to DefaultRequestHeaders below apply only to this request.
                using (HtpClient localHttpClient = new HtpClient(progressHandler))
                {
                    // When no name is given, FilePath input takes the last path segment, so a path
                    // ending in docs/report.pdf becomes report.pdf, and String input gets a
                    // generated name ending in .RAW. Stream and BytesArry input keep the value
                    // passed in.
                    if (string.IsNullOrEmpty(Filename))   //Has file name been provided? if no then generate a name
                    {
                        if (TheUpType.Equals(UploadTypes.FilePath))
                        {
                            Filename = Path.GetFileName(FileToUP.ToString());
                        }
                        else if (TheUpType.Equals(UploadTypes.String))
                        {
                            Filename = RandomStr10Chr(4) + ".RAW";
                        }
                    }

                    string FSize = string.Empty;
                    // x-filesize is the byte length as decimal text, so a 2048-byte array gives
                    // 2048. Stream input reads Length, which throws NotSupportedException for a
                    // stream that cannot seek. String input leaves the value empty.
                    if (TheUpType.Equals(UploadTypes.FilePath)) { FSize = new FileInfo(FileToUP.ToString()).Length.ToString(); }
                    else if (TheUpType.Equals(UploadTypes.Stream)) { FSize = ((Stream)FileToUP).Length.ToString(); }
                    else if (TheUpType.Equals(UploadTypes.BytesArry)) { FSize = ((byte[])FileToUP).Length.ToString(); }

                    // These headers are need to specify data about the upload
                    // https://stackoverflow.com/questions/16416601/c-sharp-httpclient-4-5-multipart-form-data-upload
                    localHttpClient.DefaultRequestHeaders.Add("x-filesize", FSize);
                    localHttpClient.DefaultRequestHeaders.Add("x-filename", Filename);

                    // The simple endpoint gets the query parameters through pUri and the raw body
                    // as the request content, not a multipart form.
                    HttpRequestMessage HtpReqMessage = new HttpRequestMessage(HttpMethod.Post, new pUri("/upload/simple.php", parameters));

                    HttpContent streamContent = null;
                    // Exactly one branch runs for each UploadTypes value handled here. FilePath
                    // opens the file for reading and hands the stream to StreamContent, which
                    // reads it while sending.
                    if (TheUpType.Equals(UploadTypes.FilePath))
                    {
                        streamContent = new StreamContent(new FileStream(FileToUP.ToString(), FileMode.Open, FileAccess.Read));
                    }
                    else if (TheUpType.Equals(UploadTypes.Stream))
                    {
                        streamContent = new StreamContent((Stream)FileToUP);
                    }
                    else if (TheUpType.Equals(UploadTypes.BytesArry))
                    {
                        streamContent = new StreamContent(new MemoryStream((byte[])FileToUP));
                    }
                    else if (TheUpType.Equals(UploadTypes.String))
                    {
                        streamContent = new StringContent(FileToUP.ToString());
                    }

                    // Sets application/octet-stream for every input kind, including StringContent,
                    // whose default text/plain header is replaced.
                    streamContent.Headers.ContentType = new MediaTypeHeaderValue("application/octet-stream");
                    HtpReqMessage.Content = streamContent;

                    // ResponseContentRead waits for the whole reply body. The token can cancel the
                    // send, and a cancelled send throws into the catch below.
                    using (HttpResponseMessage ResPonse = await localHttpClient.SendAsync(HtpReqMessage, HttpCompletionOption.ResponseContentRead, token).ConfigureAwait(false))
                    {
                        string result = await ResPonse.Content.ReadAsStringAsync();
                        aclnt.RevokeActionToken(Action_Token);     //After the operation is done, release the action token we are still holding, so the user can do different operation at the same time
                        // Checked after the token is revoked, so a cancellation that arrives
                        // during the reply still frees the token first. It then ends in the catch,
                        // which reports it and returns null.
                        token.ThrowIfCancellationRequested();

                        // Deserialized before the status check so that the failure branch can read
                        // the server's error message from the same object.
                        JSON_UploadLocalFile TheRsult = JsonConvert.DeserializeObject<JSON_UploadLocalFile>(result, JSONhandler);
                        if (ResPonse.IsSuccessStatusCode)
                        {
                            ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "Upload completed successfully" });
                            return TheRsult;
                        }

                        ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "The request returned with HTTP status code " + ResPonse.ReasonPhrase });
                        // This throw is inside the try, so the catch below re-wraps it when
                        // Cancelled is false. The caller then gets the same message with code 1001
                        // in place of the HTTP status code passed here.
                        throw new MediafireException(TheRsult.response._ErrorMessage, (int)ResPonse.StatusCode);
                    }
                }
            }
            catch (Exception ex)
            {
                // Every failure first reports Finished. Cancelled(ex) then decides between two
                // paths: report the exception message and return null, or throw a new
                // MediafireException with code 1001 that carries only ex.Message.
                ReportCls.Report(new ReportStatus { Finished = true });
                if (Cancelled(ex))
                {
                    ReportCls.Report(new ReportStatus { TextStatus = ex.Message });
                }
                else { throw new MediafireException(ex.Message, 1001); }
                return null;
            }
        }
        #endregion Upload Normal

        #region Upload Large
        /// <summary>
        /// Follows the same flow as Upload, with three differences. The URL is UploadBase plus the
        /// path plus AsQueryString(parameters) instead of pUri. The body is a multipart form whose
        /// single part is named file and carries Filename, and that part keeps the content type its
        /// HttpContent chose rather than application/octet-stream.
        /// </summary>
        public async Task<JSON_UploadLocalFile> UploadLarge(object FileToUP, UploadTypes TheUpType, string Filename = null, IfAlreadyExist WhatIfFileAlreadyExists = IfAlreadyExist.keep, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            AccountClient aclnt = new AccountClient();
            string Action_Token = (await aclnt.GetActionToken(ActionTypeEnum.upload)).response.action_token;

            Dictionary<string, object> parameters = new Dictionary<string, object>
            {
                { "session_token", Action_Token },
                { "response_format", "json" },
                { "folder_key", FolderID },
                { "action_on_duplicate", WhatIfFileAlreadyExists.ToString() },
                { "mtime", DateTime.UtcNow.ToString() }
            };

            ReportCls = ReportCls ?? new Progress<ReportStatus>();
            ReportCls.Report(new ReportStatus { Finished = false, TextStatus = "Initializing..." });

            try
            {
                ProgressMessageHandler progressHandler = new ProgressMessageHandler(new HCHandler());
                progressHandler.HttpSendProgress += (sender, e) =>
                {
                    ReportCls.Report(new ReportStatus { ProgressPercentage = e.ProgressPercentage, BytesTransferred = e.BytesTransferred, TotalBytes = e.TotalBytes ?? 0, TextStatus = "Uploading..." });
                };

                using (HtpClient localHttpClient = new HtpClient(progressHandler))
                {
                    // The naming and size rules match Upload: only FilePath and String input get a
                    // name when none is given.
                    if (string.IsNullOrEmpty(Filename))   //Has file name been provided? if no then generate a name
                    {
                        if (TheUpType.Equals(UploadTypes.FilePath))
                        {
                            Filename = Path.GetFileName(FileToUP.ToString());
                        }
                        else if (TheUpType.Equals(UploadTypes.String))
                        {
                            Filename = RandomStr10Chr(4) + ".RAW";
                        }
                    }

                    string FSize = string.Empty;
                    if (TheUpType.Equals(UploadTypes.FilePath)) { FSize = new FileInfo(FileToUP.ToString()).Length.ToString(); }
                    else if (TheUpType.Equals(UploadTypes.Stream)) { FSize = ((Stream)FileToUP).Length.ToString(); }
                    else if (TheUpType.Equals(UploadTypes.BytesArry)) { FSize = ((byte[])FileToUP).Length.ToString(); }

                    localHttpClient.DefaultRequestHeaders.Add("x-filesize", FSize);
                    localHttpClient.DefaultRequestHeaders.Add("x-filename", Filename);

                    HttpRequestMessage HtpReqMessage = new HttpRequestMessage(HttpMethod.Post, new Uri(UploadBase + "/upload/simple.php" + AsQueryString(parameters)));
                    // MultipartFormDataContent chooses its own boundary; the file part is added
                    // below once the input's content has been chosen.
                    MultipartFormDataContent MultipartsformData = new MultipartFormDataContent();

                    HttpContent streamContent = null;
                    if (TheUpType.Equals(UploadTypes.FilePath))
                    {
                        streamContent = new StreamContent(new FileStream(FileToUP.ToString(), FileMode.Open, FileAccess.Read));
                    }
                    else if (TheUpType.Equals(UploadTypes.Stream))
                    {
                        streamContent = new StreamContent((Stream)FileToUP);
                    }
                    else if (TheUpType.Equals(UploadTypes.BytesArry))
                    {
                        streamContent = new StreamContent(new MemoryStream((byte[])FileToUP));
                    }
                    else if (TheUpType.Equals(UploadTypes.String))
                    {
                        streamContent = new StringContent(FileToUP.ToString());
                    }

                    // The part name file and the Filename value go into that part's
                    // Content-Disposition header.
                    MultipartsformData.Add(streamContent, "file", Filename);

                    HtpReqMessage.Content = MultipartsformData;

                    // As in Upload, a failing or cancelled send lands in the catch below.
                    using (HttpResponseMessage ResPonse = await localHttpClient.SendAsync(HtpReqMessage, HttpCompletionOption.ResponseContentRead, token).ConfigureAwait(false))
                    {
                        string result = await ResPonse.Content.ReadAsStringAsync();
                        aclnt.RevokeActionToken(Action_Token);     //After the operation is done, release the action token we are still holding, so the user can do different operation at the same time
                        token.ThrowIfCancellationRequested();

                        JSON_UploadLocalFile TheRsult = JsonConvert.DeserializeObject<JSON_UploadLocalFile>(result, JSONhandler);
                        if (ResPonse.IsSuccessStatusCode)
                        {
                            ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "Upload completed successfully" });
                            return TheRsult;
                        }

                        ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "The request returned with HTTP status code " + ResPonse.ReasonPhrase });
                        // The catch below re-wraps this exactly as in Upload, so callers see code
                        // 1001 unless Cancelled is true.
                        throw new MediafireException(TheRsult.response._ErrorMessage, (int)ResPonse.StatusCode);
                    }
                }
            }
            catch (Exception ex)
            {
                ReportCls.Report(new ReportStatus { Finished = true });
                if (Cancelled(ex))
                {
                    ReportCls.Report(new ReportStatus { TextStatus = ex.Message });
                }
                else { throw new MediafireException(ex.Message, 1001); }
                return null;
            }
        }
        #endregion Upload Large

        #region Upload Resumable
        /// <summary>
        /// Posts the whole input in one request to resumable.php as a single unit. Besides the
        /// headers Upload sends, it adds a base64 SHA-256 of the content as both x-filehash and
        /// x-unit-hash, an x-unit-size equal to x-filesize, and an x-unit-id of 0. The form body
        /// and error handling follow UploadLarge.
        /// </summary>
        public async Task<JSON_UploadLocalFile> UploadResumable(object FileToUP, UploadTypes TheUpType, string Filename = null, IfAlreadyExist WhatIfFileAlreadyExists = IfAlreadyExist.keep, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            AccountClient aclnt = new AccountClient();
            string Action_Token = (await aclnt.GetActionToken(ActionTypeEnum.upload)).response.action_token;

            Dictionary<string, object> parameters = new Dictionary<string, object>
            {
                { "session_token", Action_Token },
                { "response_format", "json" },
                { "folder_key", FolderID },
                { "action_on_duplicate", WhatIfFileAlreadyExists.ToString() },
                { "mtime", DateTime.UtcNow.ToString() }
            };

            ReportCls = ReportCls ?? new Progress<ReportStatus>();
            ReportCls.Report(new ReportStatus { Finished = false, TextStatus = "Initializing..." });

            try
            {
                ProgressMessageHandler progressHandler = new ProgressMessageHandler(new HCHandler());
                progressHandler.HttpSendProgress += (sender, e) =>
                {
                    ReportCls.Report(new ReportStatus { ProgressPercentage = e.ProgressPercentage, BytesTransferred = e.BytesTransferred, TotalBytes = e.TotalBytes ?? 0, TextStatus = "Uploading..." });
                };

                using (HtpClient localHttpClient = new HtpClient(progressHandler))
                {
                    if (string.IsNullOrEmpty(Filename))   //Has file name been provided? if no then generate a name
                    {
                        if (TheUpType.Equals(UploadTypes.FilePath))
                        {
                            Filename = Path.GetFileName(FileToUP.ToString());
                        }
                        else if (TheUpType.Equals(UploadTypes.String))
                        {
                            Filename = RandomStr10Chr(4) + ".RAW";
                        }
                    }

                    string FSize = string.Empty;
                    if (TheUpType.Equals(UploadTypes.FilePath)) { FSize = new FileInfo(FileToUP.ToString()).Length.ToString(); }
                    else if (TheUpType.Equals(UploadTypes.Stream)) { FSize = ((Stream)FileToUP).Length.ToString(); }
                    else if (TheUpType.Equals(UploadTypes.BytesArry)) { FSize = ((byte[])FileToUP).Length.ToString(); }

                    // The hash is computed over the source as sent: a path's file (closed before the
                    // upload opens its own stream), a stream (rewound after), the bytes or the text.
                    using (SHA256 hasher = SHA256.Create())
                    {
                        // Picks the bytes to hash: the caller's stream as it is, a fresh read-only
                        // handle for a path, or a memory stream over either the array or the
                        // text's UTF-8 bytes. UTF-8 matches StringContent's default encoding.
                        Stream fileStream = TheUpType.Equals(UploadTypes.Stream) ? (Stream)FileToUP : TheUpType.Equals(UploadTypes.FilePath) ? File.OpenRead(FileToUP.ToString())
                            : new MemoryStream(TheUpType.Equals(UploadTypes.BytesArry) ? (byte[])FileToUP : System.Text.Encoding.UTF8.GetBytes(FileToUP.ToString()));
                        // Hashing reads from the current position to the end, so for a stream
                        // already at position 100 only the bytes from 100 onward are hashed. The
                        // position is saved first so that the send below starts from the same
                        // place.
                        long start = fileStream.Position;
                        var sha = Convert.ToBase64String(hasher.ComputeHash(fileStream));
                        // Only the caller's stream is kept open and rewound, which needs a
                        // seekable stream. Streams this method opened just for hashing are
                        // disposed here, and FilePath input is opened again for the upload below.
                        if (TheUpType.Equals(UploadTypes.Stream)) fileStream.Position = start; else fileStream.Dispose();
                        // The same value fills both hash headers because the whole content is sent
                        // as one unit.
                        localHttpClient.DefaultRequestHeaders.Add("x-filehash", sha);
                        localHttpClient.DefaultRequestHeaders.Add("x-unit-hash", sha);
                    }
                    localHttpClient.DefaultRequestHeaders.Add("x-filesize", FSize);
                    localHttpClient.DefaultRequestHeaders.Add("x-unit-size", FSize);
                    // Together with an x-unit-size equal to x-filesize, this sends the content as
                    // one unit numbered 0.
                    localHttpClient.DefaultRequestHeaders.Add("x-unit-id", "0");

                    localHttpClient.DefaultRequestHeaders.Add("x-filename", Filename);

                    // Uses the resumable endpoint, but with the same query parameters as the other
                    // uploads.
                    HttpRequestMessage HtpReqMessage = new HttpRequestMessage(HttpMethod.Post, new Uri(UploadBase + "/upload/resumable.php" + AsQueryString(parameters)));
                    MultipartFormDataContent MultipartsformData = new MultipartFormDataContent();

                    HttpContent streamContent = null;
                    if (TheUpType.Equals(UploadTypes.FilePath))
                    {
                        streamContent = new StreamContent(new FileStream(FileToUP.ToString(), FileMode.Open, FileAccess.Read));
                    }
                    else if (TheUpType.Equals(UploadTypes.Stream))
                    {
                        streamContent = new StreamContent((Stream)FileToUP);
                    }
                    else if (TheUpType.Equals(UploadTypes.BytesArry))
                    {
                        streamContent = new StreamContent(new MemoryStream((byte[])FileToUP));
                    }
                    else if (TheUpType.Equals(UploadTypes.String))
                    {
                        streamContent = new StringContent(FileToUP.ToString());
                    }

                    MultipartsformData.Add(streamContent, "file", Filename);

                    HtpReqMessage.Content = MultipartsformData;

                    using (HttpResponseMessage ResPonse = await localHttpClient.SendAsync(HtpReqMessage, HttpCompletionOption.ResponseContentRead, token).ConfigureAwait(false))
                    {
                        string result = await ResPonse.Content.ReadAsStringAsync();
                        aclnt.RevokeActionToken(Action_Token);     //After the operation is done, release the action token we are still holding, so the user can do different operation at the same time
                        token.ThrowIfCancellationRequested();

                        JSON_UploadLocalFile TheRsult = JsonConvert.DeserializeObject<JSON_UploadLocalFile>(result, JSONhandler);
                        if (ResPonse.IsSuccessStatusCode)
                        {
                            ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "Upload completed successfully" });
                            return TheRsult;
                        }

                        ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "The request returned with HTTP status code " + ResPonse.ReasonPhrase });
                        // As in the other uploads, the catch re-wraps this exception with code
                        // 1001 unless Cancelled says otherwise.
                        throw new MediafireException(TheRsult.response._ErrorMessage, (int)ResPonse.StatusCode);
                    }
                }
            }
            catch (Exception ex)
            {
                ReportCls.Report(new ReportStatus { Finished = true });
                if (Cancelled(ex))
                {
                    ReportCls.Report(new ReportStatus { TextStatus = ex.Message });
                }
                else { throw new MediafireException(ex.Message, 1001); }
                return null;
            }
        }
        #endregion Upload Resumable

        #region Upload Remotly
        /// <summary>
        /// Asks the server to fetch UrlToUP into this folder; no file bytes are sent from here and
        /// no progress is reported.
        /// </summary>
        public async Task<JSON_UploadRemoteFile> UploadRemotly(string UrlToUP, string Filename = null)
        {
            // Only a null name is replaced, using the last segment of the URL, so one ending in
            // /media/clip.mp4 gives clip.mp4. An empty string is sent as it is.
            Filename = Filename ?? Path.GetFileName(UrlToUP);

            AuthDictionary parameters = new AuthDictionary
            {
                { "url", UrlToUP },
                { "filename", Filename },
                { "folder_key", FolderID }
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/upload/add_web_upload.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Success(response)) throw ShowError(result);

            return JsonConvert.DeserializeObject<JSON_UploadRemoteFile>(result, JSONhandler);
        }
        #endregion Upload Remotly
        #endregion Upload

        #region Filter file search by Filename
        /// <summary>
        /// Searches for files matching Filename, with Recursive mapped to search_all yes or no and
        /// the filter fixed to files. Terms under three characters throw code 129 before any
        /// request.
        /// </summary>
        public async Task<JSON_GetFileMetadataByFilename> GetFileMetadataByFilename(string Filename, bool Recursive)
        {
            if (Filename.Length < 3)
            {
                throw new MediafireException("The search term must be at least 3 characters in length", 129);
            }

            AuthDictionary parameters = new AuthDictionary
            {
                { "search_all", Recursive ? "yes" : "no" },
                { "search_text", Filename },
                { "folder_key", FolderID },
                { "filter", "files" },
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/search.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (Success(response))
            {
                JSON_GetFileMetadataByFilename fin = JsonConvert.DeserializeObject<JSON_GetFileMetadataByFilename>(result, JSONhandler);
                // The searched name is stored on the response after deserialization, so the result
                // carries the term it came from.
                fin.response.FileNameToGet = Filename;
                return fin;
            }
            throw ShowError(result);
        }
        #endregion Filter file search by Filename

        #region Get Matching folders by Name
        /// <summary>
        /// Folder counterpart of GetFileMetadataByFilename: the filter is folders, with the same
        /// three-character check and the same Recursive mapping.
        /// </summary>
        public async Task<JSON_GetFolderMetadataByFoldername> GetFolderMetadataByFoldername(string Foldername, bool Recursive)
        {
            if (Foldername.Length < 3)
            {
                throw new MediafireException("The search term must be at least 3 characters in length", 129);
            }

            AuthDictionary parameters = new AuthDictionary
            {
                { "search_all", Recursive ? "yes" : "no" },
                { "search_text", Foldername },
                { "folder_key", FolderID },
                { "filter", "folders" },
            };
            HttpResponseMessage response = await RequestAsync(HttpMethod.Get, Build("/folder/search.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (Success(response))
            {
                // As with files, the searched name is written into FolderNameToGet on the
                // deserialized response before it is returned.
                JSON_GetFolderMetadataByFoldername fin = JsonConvert.DeserializeObject<JSON_GetFolderMetadataByFoldername>(result, JSONhandler);
                fin.response.FolderNameToGet = Foldername;
                return fin;
            }
            throw ShowError(result);
        }
        #endregion Get Matching folders by Name
    }
}
