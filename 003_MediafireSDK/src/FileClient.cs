using MediafireSDK.JSON;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Http;
using System.Net.Http.Handlers;
using System.Net.Http.Headers;
using System.Threading;
using System.Threading.Tasks;
using static MediafireSDK.Basic;
using static MediafireSDK.Utilitiez;

namespace MediafireSDK
{
    /// <summary>
    /// Wraps one stored file, or several when the key holds comma-joined keys as FilesClient builds
    /// it, and sends each request through the shared Basic helpers, so every call relies on the
    /// authentication state already held there.
    /// </summary>
    public class FileClient : IFile
    {
        private string FileID { get; set; }
        public FileClient(string FileID) => this.FileID = FileID;
        /// <summary>
        /// Makes a copy of a file.
        /// <para>The copied file's name will be the same as the original.Thus, if the
        ///    destination folder has a file with the same name, the copy will fail.
        /// </para>
        /// </summary>
        /// <param name="DestinationFolderID">The key of the folder the file will be copied into.</param>
        /// <returns></returns>
        public async Task<JSON_CopyFile> Copy(string DestinationFolderID)
        {
            // The file goes in as quick_key and the target folder as folder_key. Each call builds
            // a fresh dictionary, so nothing from one request is carried into the next.
            AuthDictionary parameters = new AuthDictionary
            {
                { "quick_key", FileID },
                { "folder_key", DestinationFolderID }
            };
            // A failed status is checked only after the body has been read, because ShowError
            // needs that body to build the exception it throws.
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/file/copy.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return JsonConvert.DeserializeObject<JSON_CopyFile>(result, Basic.JSONhandler);
        }
        /// <summary>
        /// Move the given file to a folder.
        /// <para>The moved file's name will be the same as the original.Thus, if the
        ///    destination folder has a file with the same name, the move will fail.
        /// </para>
        /// </summary>
        /// <param name="DestinationFolderID">The key of the folder the file will be moved into.</param>
        /// <returns></returns>
        public async Task<bool> Move(string DestinationFolderID)
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "quick_key", FileID },
                 { "folder_key",DestinationFolderID }
            };
            // The response body is read only so a failure can be reported. On success it is
            // ignored and the method returns true.
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/file/move.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return true;
        }
        /// <summary>
        /// This will delete a file forever and it will not go to the trash.
        /// </summary>
        /// <returns></returns>

        public async Task<bool> Delete()
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "quick_key",FileID }
            };
            // This goes to purge.php, which removes the file permanently. Trash below uses
            // delete.php for the recoverable path, so the two endpoint names must not be swapped.
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/file/purge.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return true;
        }
        /// <summary>
        /// Move the given file to the trash.
        /// </summary>
        /// <returns></returns>
        public async Task<bool> Trash()
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "quick_key",FileID }
            };
            // Sending delete.php here is what puts the file in the trash rather than purging it.
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/file/delete.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return true;
        }
        /// <summary>
        /// Gets Info about a File.
        /// </summary>
        /// <returns></returns>
        public async Task<JSON_GetFileMetadata> Metadata()
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "quick_key", FileID }
            };
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/file/get_info.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return JsonConvert.DeserializeObject<JSON_GetFileMetadata>(result, Basic.JSONhandler);
        }

        /// <summary>
        /// Renames a File.
        /// </summary>
        /// <param name="RenameTo">The new name for this file.</param>
        /// <returns></returns>
        public async Task<JSON_MoveFolder> Rename(string RenameTo)
        {
            // Renaming reuses update.php with only the filename parameter set, and the reply is
            // read into JSON_MoveFolder.
            AuthDictionary parameters = new AuthDictionary
            {
                { "quick_key", FileID },
                 { "filename",RenameTo }
            };
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/file/update.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return JsonConvert.DeserializeObject<JSON_MoveFolder>(result, Basic.JSONhandler);
        }
        /// <summary>
        /// Replaces the content of One File with that of another.
        /// </summary>
        /// <param name="DestinationFileID">The ID of the file to replace.</param>
        /// <returns></returns>
        public async Task<JSON_NoResponse> ReplaceWith(string DestinationFileID)
        {
            // This uses update_file.php, and the keys are from_quickkey and to_quickkey. The held
            // FileID is the source whose content is copied, and the argument is the file that
            // receives it.
            AuthDictionary parameters = new AuthDictionary
            {
                { "from_quickkey", FileID },
                 { "to_quickkey",DestinationFileID }
            };
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/file/update_file.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return JsonConvert.DeserializeObject<JSON_NoResponse>(result, Basic.JSONhandler);
        }
        /// <summary>
        /// Updating files allows you to replace the contents of an existing file with a new file. This 
        /// operation remains very similar to a normal upload to Mediafire and requires 
        /// an action token. An action token can be obtained when a user successfully logs in. 
        /// For more information on session tokens and action tokens, please refer to the 
        /// authentication guide.
        /// <para>Updating a file from file bytes Is ideal For small to medium sized files.</para>
        /// <para>Note: The target file being updated must be owned by the user performing the operation.</para>
        /// </summary>
        /// <param name="FileToUP">The path of the file(UploadTypes.FilePath) to upload, string(UploadTypes.String) , Stream filestream(UploadTypes.Stream) or array of bytes(UploadTypes.BytesArry).</param>
        /// <param name="Filename">The name of the file. When uploading UploadTypes.String and this filename was not specified, the name will be a random string + '.RAW' extinsion on Mediafire.</param>
        /// <param name="ReportCls">Use this to report Upload progress.</param>
        /// <param name="token">Use this to cancel the Upload task.</param>
        /// <returns>In most cases this Task will return the result message. See class JSON_UploadLocalFile and see .response._ErrorMessage property for the result message from the server. Otherwise, a null value is returned.</returns>
        /// <exception cref="Exception">Any unhandled exception are show here.</exception>
        /// <exception cref="MediafireException">The upload failed.</exception>        
        public async Task<JSON_UploadLocalFile> Update(object FileToUP, UploadTypes TheUpType, string Filename = null, System.IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            // The upload needs its own action token of the upload type instead of the session
            // token. It is fetched before any progress is reported, so a failure here throws
            // directly without a Finished report.
            AccountClient aclnt = new AccountClient();
            string Action_Token = (await aclnt.GetActionToken(ActionTypeEnum.upload)).response.action_token;
            // The action token is sent as session_token. mtime is the current UTC time in the
            // local culture's default string format.
            Dictionary<string, object> parameters = new Dictionary<string, object>
            {
                { "session_token",Action_Token },
                { "response_format","json" },
                { "quick_key",FileID },
                { "mtime",DateTime.UtcNow.ToString() }
            };
            // A throwaway Progress is put in place when none is given, so the Report calls below
            // never need a null check.
            ReportCls = ReportCls ?? new Progress<ReportStatus>();
            ReportCls.Report(new ReportStatus { Finished = false, TextStatus = "Initializing..." });
            try
            {
                ProgressMessageHandler progressHandler = new ProgressMessageHandler(new Basic.HCHandler());
                // Send progress covers only the request body. TotalBytes falls back to 0 when the
                // length is unknown.
                progressHandler.HttpSendProgress += (sender, e) =>
                {
                    ReportCls.Report(new ReportStatus { ProgressPercentage = e.ProgressPercentage, BytesTransferred = e.BytesTransferred, TotalBytes = e.TotalBytes ?? 0, TextStatus = "Uploading..." });
                };
                using (Basic.HtpClient localHttpClient = new Basic.HtpClient(progressHandler))
                {
                    // A caller's filename always wins. Without one, a path gives its last segment
                    // and a string gets a random name plus .RAW. Stream and byte-array uploads
                    // keep a null or empty name.
                    if (string.IsNullOrEmpty(Filename))
                    {
                        switch (TheUpType)
                        {
                            case UploadTypes.FilePath:
                                Filename = Path.GetFileName(FileToUP.ToString());
                                break;
                            case UploadTypes.String:
                                Filename = Utilitiez.RandomStr10Chr(4) + ".RAW";
                                break;
                            default:
                                break;
                        }
                    }
                    // For a String upload no case matches, so x-filesize is sent as an empty
                    // string.
                    string FSize = string.Empty;
                    switch (TheUpType)
                    {
                        case UploadTypes.FilePath:
                            FSize = (new FileInfo(FileToUP.ToString()).Length).ToString();
                            break;
                        case UploadTypes.Stream:
                            FSize = ((Stream)FileToUP).Length.ToString();
                            break;
                        case UploadTypes.BytesArry:
                            FSize = ((byte[])FileToUP).Length.ToString();
                            break;
                    }
                    // These headers are set on the client's defaults rather than on this one
                    // request. That works only because the client is created per call and disposed
                    // at the end.
                    localHttpClient.DefaultRequestHeaders.Add("x-filesize", FSize);
                    localHttpClient.DefaultRequestHeaders.Add("x-filename", Filename);
                    // Unlike the other endpoints, the parameters travel in the query through pUri
                    // while the body carries only the raw bytes.
                    HttpRequestMessage HtpReqMessage = new HttpRequestMessage(HttpMethod.Post, new Basic.pUri("/upload/update.php", parameters));
                    HttpContent streamContent = null;
                    switch (TheUpType)
                    {
                        case UploadTypes.FilePath:
                            // A path opens a read-only FileStream. The StreamContent owns it and
                            // disposes it along with the request.
                            streamContent = new StreamContent(new FileStream(FileToUP.ToString(), FileMode.Open, FileAccess.Read));
                            break;
                        case UploadTypes.Stream:
                            // A caller-supplied stream is sent from its current position. Its
                            // Length was read above, so the stream must be seekable.
                            streamContent = new StreamContent((Stream)FileToUP);
                            break;
                        case UploadTypes.BytesArry:
                            streamContent = new StreamContent(new MemoryStream((byte[])FileToUP));
                            break;
                        case UploadTypes.String:
                            // StringContent sets its own text content type, and the line after
                            // this switch replaces it with octet-stream.
                            streamContent = new StringContent(FileToUP.ToString());
                            break;
                        default:
                            break;
                    }
                    // If TheUpType is none of the four known values, streamContent is still null
                    // here, and the NullReferenceException is rethrown below as a
                    // MediafireException with code 1001.
                    streamContent.Headers.ContentType = new MediaTypeHeaderValue("application/octet-stream");
                    HtpReqMessage.Content = streamContent;
                    using (HttpResponseMessage ResPonse = await localHttpClient.SendAsync(HtpReqMessage, System.Net.Http.HttpCompletionOption.ResponseContentRead, token).ConfigureAwait(continueOnCapturedContext: false))
                    {
                        string result = await ResPonse.Content.ReadAsStringAsync();
                        // The action token is revoked once the reply has been read, whether it
                        // succeeded or not. The call is not awaited, so any failure from it is not
                        // seen here.
                        aclnt.RevokeActionToken(Action_Token);
                        // A late cancellation still discards a finished upload result, and the
                        // catch below turns that into a null return.
                        token.ThrowIfCancellationRequested();
                        JSON_UploadLocalFile TheRsult = JsonConvert.DeserializeObject<JSON_UploadLocalFile>(result, Basic.JSONhandler);
                        if (ResPonse.IsSuccessStatusCode)
                        {
                            ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "Upload completed successfully" });
                            return TheRsult;
                        }
                        else
                        {
                            ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "The request returned with HTTP status code " + ResPonse.ReasonPhrase });
                            // On an HTTP error the server's own message from the parsed body is
                            // thrown. The catch below rewraps it with code 1001, so the HTTP
                            // status code set here does not reach the caller.
                            throw new MediafireException(TheRsult.response._ErrorMessage, (int)ResPonse.StatusCode);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ReportCls.Report(new ReportStatus { Finished = true });
                // Cancellation is detected by the exception type or by matching the exception text.
                // It is reported as status text and the method returns null instead of throwing.
                if (Basic.Cancelled(ex))
                {
                    ReportCls.Report(new ReportStatus { TextStatus = ex.Message });
                }
                else
                {
                    throw new MediafireException(ex.Message, 1001);
                }
                // Reached only when the operation was cancelled. Every other failure has already
                // thrown.
                return null;
            }
        }
        /// <summary>
        /// This method will download the file to the specified directory.
        /// </summary>
        /// <param name="FileSaveDir">The directory to save the file to.</param>
        /// <param name="FileName">The name of the file to download.</param>
        /// <param name="ReportCls">Use this to report Download progress.</param>
        /// <param name="token">Use this to cancel the Download task.</param>
        /// <returns></returns>
        public async Task Download(string FileSaveDir, string FileName, System.IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            // A new MClient is built from the static credentials in Basic only to ask for the
            // file's direct download link. Only the first link returned is used.
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            JSON_GetFileLinks downUrl = await clint.Share.GetFilesLinks(new List<String>() { FileID });
            ReportCls = ReportCls ?? new Progress<ReportStatus>();
            ReportCls.Report(new ReportStatus { Finished = false, TextStatus = "Initializing..." });
            try
            {
                ProgressMessageHandler progressHandler = new ProgressMessageHandler(new Basic.HCHandler());
                progressHandler.HttpReceiveProgress += (sender, e) =>
                {
                    ReportCls.Report(new ReportStatus { ProgressPercentage = e.ProgressPercentage, BytesTransferred = e.BytesTransferred, TotalBytes = e.TotalBytes ?? 0, TextStatus = "Downloading..." });
                };
                using (HttpClient localHttpClient = new HttpClient(progressHandler))
                {
                    HttpRequestMessage HtpReqMessage = new HttpRequestMessage(System.Net.Http.HttpMethod.Get, new Uri(downUrl.response.links[0].direct_download));
                    // ResponseContentRead buffers the whole file in memory before the status is
                    // checked. DownloadLarge avoids this for big files.
                    using (HttpResponseMessage ResPonse = await localHttpClient.SendAsync(HtpReqMessage, System.Net.Http.HttpCompletionOption.ResponseContentRead, token).ConfigureAwait(continueOnCapturedContext: false))
                    {
                        token.ThrowIfCancellationRequested();
                        if (!ResPonse.IsSuccessStatusCode)
                        {
                            ReportCls.Report(new ReportStatus { Finished = true, TextStatus = $"Error code: {ResPonse.StatusCode}" });
                        }
                        // The failure is reported to progress first and then thrown. The catch
                        // also sends a second Finished report.
                        ResPonse.EnsureSuccessStatusCode();
                        Stream stream_ = await ResPonse.Content.ReadAsStreamAsync();
                        string FPathname = Path.Combine(FileSaveDir, FileName);
                        // FileMode.Create overwrites any existing file with the same name in
                        // FileSaveDir.
                        using (var fileStream = new FileStream(FPathname, FileMode.Create, FileAccess.Write))
                        {
                            stream_.CopyTo(fileStream);
                        }
                        ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "[" + FileName + "] Downloaded successfully." });
                    }
                }
            }
            catch (Exception ex)
            {
                ReportCls.Report(new ReportStatus { Finished = true });
                if (Basic.Cancelled(ex))
                {
                    ReportCls.Report(new ReportStatus { TextStatus = ex.Message });
                }
                else
                {
                    throw new MediafireException(ex.Message, 1001);
                }
            }
        }
        /// <summary>
        /// This method will download the file to the specified directory but use the HttpCompletionOption.ResponseHeadersRead method.
        /// Thus, it is ideal when downloading large file.
        /// </summary>
        /// <param name="FileSaveDir">The directory to save the file to.</param>
        /// <param name="FileName">The name of the file to download.</param>
        /// <param name="ReportCls">Use this to report Download progress.</param>
        /// <param name="token">Use this to cancel the Download task.</param>
        /// <returns></returns>

        public async Task DownloadLarge(string FileSaveDir, string FileName, System.IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            // This asks for a direct_download link for the single key. Download and
            // DownloadAsStream use GetFilesLinks instead.
            JSON_GetFileLinks downUrl = await clint.Share.GetFileLinks(FileID, Utilitiez.LinkTypeEnum.direct_download);
            ReportCls = ReportCls ?? new Progress<ReportStatus>();
            ReportCls.Report(new ReportStatus { Finished = false, TextStatus = "Initializing..." });
            try
            {
                ProgressMessageHandler progressHandler = new ProgressMessageHandler(new Basic.HCHandler());
                progressHandler.HttpReceiveProgress += (sender, e) =>
                {
                    ReportCls.Report(new ReportStatus { ProgressPercentage = e.ProgressPercentage, BytesTransferred = e.BytesTransferred, TotalBytes = e.TotalBytes ?? 0, TextStatus = "Downloading..." });
                };
                using (HttpClient localHttpClient = new HttpClient(progressHandler))
                {
                    HttpRequestMessage HtpReqMessage = new HttpRequestMessage(System.Net.Http.HttpMethod.Get, new Uri(downUrl.response.links[0].direct_download));
                    // ResponseHeadersRead returns as soon as the headers arrive, so the body
                    // streams straight to disk in 1024-byte chunks and the token can stop the copy
                    // partway.
                    using (HttpResponseMessage ResPonse = await localHttpClient.SendAsync(HtpReqMessage, System.Net.Http.HttpCompletionOption.ResponseHeadersRead, token).ConfigureAwait(continueOnCapturedContext: false))
                    {
                        token.ThrowIfCancellationRequested();
                        if (ResPonse.IsSuccessStatusCode)
                        {
                            ResPonse.EnsureSuccessStatusCode();
                            string FPathname = Path.Combine(FileSaveDir, FileName);
                            using (var streamToReadFrom = await ResPonse.Content.ReadAsStreamAsync())
                            {
                                using (var streamToWriteTo = File.Open(FPathname, FileMode.Create))
                                {
                                    await streamToReadFrom.CopyToAsync(streamToWriteTo, 1024, token);
                                }
                            }
                            ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "[" + FileName + "] Downloaded successfully." });
                        }
                        else
                        {
                            // A non-success status is only reported here and does not throw, so
                            // the caller cannot tell it apart from success except through
                            // ReportCls.
                            ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "Error code: " + ResPonse.ReasonPhrase });
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ReportCls.Report(new ReportStatus { Finished = true });
                if (Basic.Cancelled(ex))
                {
                    ReportCls.Report(new ReportStatus { TextStatus = ex.Message });
                }
                else
                {
                    throw new MediafireException(ex.Message, 1001);
                }
            }
        }
        /// <summary>
        /// This Method will download the file as a Stream.
        /// </summary>
        /// <param name="ReportCls">Use this to report Download progress.</param>
        /// <param name="token">Use this to cancel the Download task.</param>
        /// <returns></returns>
        public async Task<Stream> DownloadAsStream(System.IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            JSON_GetFileLinks downUrl = await clint.Share.GetFilesLinks(new List<String>() { FileID });
            ReportCls = ReportCls ?? new Progress<ReportStatus>();
            ReportCls.Report(new ReportStatus { Finished = false, TextStatus = "Initializing..." });
            try
            {
                ProgressMessageHandler progressHandler = new ProgressMessageHandler(new Basic.HCHandler());
                progressHandler.HttpReceiveProgress += (sender, e) =>
                {
                    ReportCls.Report(new ReportStatus { ProgressPercentage = e.ProgressPercentage, BytesTransferred = e.BytesTransferred, TotalBytes = e.TotalBytes ?? 0, TextStatus = "Downloading..." });
                };
                using (HttpClient localHttpClient = new HttpClient(progressHandler))
                {
                    HttpRequestMessage HtpReqMessage = new HttpRequestMessage(System.Net.Http.HttpMethod.Get, new Uri(downUrl.response.links[0].direct_download));
                    // The response is not disposed here, so the returned stream stays readable
                    // after the client's using block ends. The caller must dispose the stream.
                    HttpResponseMessage ResPonse = await localHttpClient.SendAsync(HtpReqMessage, System.Net.Http.HttpCompletionOption.ResponseContentRead, token).ConfigureAwait(continueOnCapturedContext: false);
                    token.ThrowIfCancellationRequested();
                    if (ResPonse.IsSuccessStatusCode)
                    {
                        ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "File Downloaded successfully." });
                    }
                    else
                    {
                        ReportCls.Report(new ReportStatus { Finished = true, TextStatus = $"Error code: {ResPonse.StatusCode}" });
                    }
                    ResPonse.EnsureSuccessStatusCode();
                    return await ResPonse.Content.ReadAsStreamAsync();
                }
            }
            catch (Exception ex)
            {
                ReportCls.Report(new ReportStatus { Finished = true });
                if (Basic.Cancelled(ex))
                {
                    ReportCls.Report(new ReportStatus { TextStatus = ex.Message });
                }
                else
                {
                    throw new MediafireException(ex.Message, 1001);
                }
            }
            // Reached only after a cancellation, which the caller sees as a null stream.
            return null;
        }
        public async Task<bool> SetArtworkForVideoAudio(string ImageID)
        {
            AuthDictionary parameters = new AuthDictionary
            {
                { "quick_key", FileID },
                 { "artwork",ImageID }
            };
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/file/set_artwork.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return true;
        }
    }
}
