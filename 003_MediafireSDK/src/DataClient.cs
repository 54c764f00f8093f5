using System;
using System.IO;
using System.Net.Http;
using System.Net.Http.Handlers;
using System.Threading;
using System.Threading.Tasks;
using static MediafireSDK.Basic;
using static MediafireSDK.Utilitiez;

namespace MediafireSDK
{
    public class DataClient : IData
    {
        public IFile File(string FileID) => new FileClient(FileID);
        public IFiles Files(string[] FilesID) => new FilesClient(FilesID);
        public IFolder Folder(string FolderID) => new FolderClient(FolderID);
        public IFolders Folders(string[] FoldersID) => new FoldersClient(FoldersID);
        public IRoot Root() => new RootClient();

        /// <summary>The image link with the wanted size (the enum name without its "_", e.g. 32x32) as the size parameter.</summary>
        public string ResizeDirectImageUrl(string DirectImageUrl, ImageResizeEnum ImageResize)
            => DirectImageUrl + (DirectImageUrl.Contains("?") ? "&" : "?") + "size=" + ImageResize.ToString().TrimStart('_');

        public async Task DownloadFile(string FileDirectUrl, string FileSaveDir, string FileName, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            ReportCls = ReportCls ?? new Progress<ReportStatus>();
            ReportCls.Report(new ReportStatus { Finished = false, TextStatus = "Initializing..." });
            try
            {
                ProgressMessageHandler progressHandler = new ProgressMessageHandler(new HCHandler());
                progressHandler.HttpReceiveProgress += (sender, e) =>
                {
                    ReportCls.Report(new ReportStatus { ProgressPercentage = e.ProgressPercentage, BytesTransferred = e.BytesTransferred, TotalBytes = e.TotalBytes ?? 0, TextStatus = "Downloading..." });
                };
                using (HtpClient localHttpClient = new HtpClient(progressHandler))
                using (HttpResponseMessage ResPonse = await localHttpClient.GetAsync(FileDirectUrl, HttpCompletionOption.ResponseHeadersRead, token).ConfigureAwait(false))
                {
                    token.ThrowIfCancellationRequested();
                    ResPonse.EnsureSuccessStatusCode();
                    using (var streamToReadFrom = await ResPonse.Content.ReadAsStreamAsync())
                    using (var streamToWriteTo = System.IO.File.Open(Path.Combine(FileSaveDir, FileName), FileMode.Create))
                    {
                        await streamToReadFrom.CopyToAsync(streamToWriteTo, 1024, token);
                    }
                    ReportCls.Report(new ReportStatus { Finished = true, TextStatus = "[" + FileName + "] Downloaded successfully." });
                }
            }
            catch (Exception ex)
            {
                ReportCls.Report(new ReportStatus { Finished = true });
                if (Cancelled(ex))
                {
                    ReportCls.Report(new ReportStatus { TextStatus = ex.Message });
                }
                else
                {
                    throw new MediafireException(ex.Message, 1001);
                }
            }
        }
    }
}
