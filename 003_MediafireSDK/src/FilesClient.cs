using MediafireSDK.JSON;
using Newtonsoft.Json;
using System;
using System.Net.Http;
using System.Net.Http.Handlers;
using System.Threading;
using System.Threading.Tasks;
using System.IO;
using static MediafireSDK.Basic;
using static MediafireSDK.Utilitiez;
namespace MediafireSDK
{
    /// <summary>
    /// Works on several files at once. Each key is joined with commas and passed to the single-file
    /// endpoints, which take the list in their quick_key parameter.
    /// </summary>
    public class FilesClient : IFiles
    {
        private string[] FilesID { get; set; }
        /// <summary>
        /// The array is stored as given, not copied. A null array later joins to an empty key
        /// string.
        /// </summary>
        public FilesClient(string[] FilesID) => this.FilesID = FilesID;
        /// <summary>
        /// Move the given files to a folder.
        /// <para>The moved file's name will be the same as the original. Thus, if the
        ///    destination folder has a file with the same name, the move will fail.</para>
        /// </summary>
        /// <param name="DestinationFolderID">The key of the folder the file will be moved into.</param>
        /// <returns></returns>
        /// <exception cref="Exception">Any unhandled exception are show here.</exception>


        public async Task<bool> Move(string DestinationFolderID)
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            // The whole set is sent in one request, so the server decides whether a partial
            // failure moves some files or none.
            return await clint.Data.File(string.Join(",", FilesID)).Move(DestinationFolderID);
        }
        /// <summary>
        /// Makes a copy of Files.
        /// <para>The copied file's name will be the same as the original.Thus, if the
        ///    destination folder has a file with the same name, the copy will fail.
        /// </para>
        /// </summary>
        /// <param name="DestinationFolderID">The key of the folder the file will be copied into.</param>
        /// <returns></returns>
        /// <exception cref="Exception">Any unhandled exception are show here.</exception>
        public async Task<JSON_CopyFile> Copy(string DestinationFolderID)
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            return await clint.Data.File(string.Join(",", FilesID)).Copy(DestinationFolderID);
        }
        /// <summary>
        /// This will delete a Files forever and it will not go to the trash.
        /// Also, Permanently delete a Files forever. No coming back.
        /// </summary>
        /// <returns></returns>
        /// <exception cref="Exception">Any unhandled exception are show here.</exception>
        public async Task<bool> Delete()
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            return await clint.Data.File(string.Join(",", FilesID)).Delete();
        }
        /// <summary>
        /// Move the given Files to trash.
        /// </summary>
        /// <returns></returns>
        /// <exception cref="Exception">Any unhandled exception are show here.</exception>
        public async Task<bool> Trash()
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            return await clint.Data.File(string.Join(",", FilesID)).Trash();
        }
        /// <summary>
        /// Gets Info about Multiple File.
        /// </summary>
        /// <returns></returns>
        /// <exception cref="Exception">Any unhandled exception are show here.</exception>
        public async Task<JSON_GetFileMetadata> Metadata()
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            // One get_info call covers every key. The result type is the same as for a single
            // file.
            return await clint.Data.File(string.Join(",", FilesID)).Metadata();
        }
        /// <summary>
        /// This method will download MULTIPLE Files to the specified directory in a Zip file.
        /// If FilesID Does Not have a value, the Zip would contain the all Files in the account.
        /// </summary>
        /// <param name="ZipSaveDir">The directory to save the file to.</param>
        /// <param name="ZipFileName">
        /// The name of the Zip file.
        /// Normally, The file name will defaults to 'mediafire_custom_zip_file.zip'.
        /// and place under Mediafire user root as a file.
        /// </param>
        /// <param name="ReportCls">Use this to report Download progress.</param>
        /// <param name="token">Use this to cancel the Download task.</param>
        /// <returns></returns>
        public async Task DownloadAsZip(string ZipSaveDir, string ZipFileName, System.IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            // An empty FilesID gives an empty keys value, and the summary above says the zip then
            // covers every file in the account.
            AuthDictionary parameters = new AuthDictionary
            {
                { "keys",string.Join(",", FilesID)},
            };
            ReportCls = ReportCls ?? new Progress<ReportStatus>();
            ReportCls.Report(new ReportStatus { Finished = false, TextStatus = "Initializing..." });
            try
            {
                ProgressMessageHandler progressHandler = new ProgressMessageHandler(new Basic.HCHandler());
                progressHandler.HttpReceiveProgress += (sender, e) =>
                {
                    ReportCls.Report(new ReportStatus { ProgressPercentage = e.ProgressPercentage, BytesTransferred = e.BytesTransferred, TotalBytes = e.TotalBytes ?? 0, TextStatus = "Downloading..." });
                };
                // Basic.HtpClient is used here instead of a plain HttpClient, so the zip request
                // goes through the library's own client type like the upload does.
                using (Basic.HtpClient localHttpClient = new Basic.HtpClient(progressHandler))
                {
                    // This is a POST with the parameters in the query through pUri, unlike
                    // GetDownloadUrlAsZip below, which sends a GET through Build.
                    HttpRequestMessage HtpReqMessage = new HttpRequestMessage(HttpMethod.Post, new Basic.pUri("/file/zip.php", parameters));
                    // The whole zip is buffered in memory before it is written to disk. Progress
                    // events still fire while it is received.
                    using (HttpResponseMessage ResPonse = await localHttpClient.SendAsync(HtpReqMessage, System.Net.Http.HttpCompletionOption.ResponseContentRead, token).ConfigureAwait(continueOnCapturedContext: false))
                    {
                        token.ThrowIfCancellationRequested();
                        if (!ResPonse.IsSuccessStatusCode)
                        {
                            ReportCls.Report(new ReportStatus { Finished = true, TextStatus = $"Error code: {ResPonse.StatusCode}" });
                        }
                        ResPonse.EnsureSuccessStatusCode();
                        Stream stream_ = await ResPonse.Content.ReadAsStreamAsync();
                        string FPathname = Path.Combine(ZipSaveDir, ZipFileName);
                        // Any existing file at ZipSaveDir and ZipFileName is overwritten.
                        using (var fileStream = new FileStream(FPathname, FileMode.Create, FileAccess.Write))
                        {
                            stream_.CopyTo(fileStream);
                        }
                        ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "[" + ZipFileName + "] Downloaded successfully." });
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
        /// To get an folder content as a Zip file from Mediafire to be downloaded using a Download Link.
        /// If 'FilesID' Does Not have a value, the account/User link to the all Files in the account.
        /// <para>
        /// Options:
        /// The default zip file would download with name 'mediafire_custom_zip_file.zip'
        /// under the user Account/User mediafire root location.
        /// </para>
        /// </summary>
        /// <returns>the direct download url for the Zip file that will be generated.</returns>
        /// <exception cref="Exception">Any unhandled exception are show here.</exception>
        public async Task<JSON_NoResponse> GetDownloadUrlAsZip()
        {
            // meta_only set to yes asks zip.php only for the zip's details instead of the archive
            // bytes.
            AuthDictionary parameters = new AuthDictionary
            {
                { "keys",string.Join(",", FilesID)},
                { "meta_only","yes"}
            };
            HttpResponseMessage response = await Basic.RequestAsync(HttpMethod.Get, Basic.Build("/file/zip.php", parameters));
            string result = await response.Content.ReadAsStringAsync();
            if (!Basic.Success(response)) throw Basic.ShowError(result);
            return JsonConvert.DeserializeObject<JSON_NoResponse>(result, Basic.JSONhandler);
        }
    }
}
