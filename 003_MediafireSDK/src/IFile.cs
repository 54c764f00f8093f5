using MediafireSDK.JSON;
using System;
using System.IO;
using System.Security.Cryptography;
using System.Threading;
using System.Threading.Tasks;

namespace MediafireSDK
{
    /// <summary>
    /// Operations on one file identified by the ID the handle was created with.
    /// </summary>
    public interface IFile
    {
        /// <summary>
        /// Copy file.
        /// </summary>
        /// <param name="DestinationFolderID">Destination Folder ID</param>
        /// <returns></returns>
        Task<JSON_CopyFile> Copy(string DestinationFolderID);

        /// <summary>
        /// Delete file.
        /// </summary>
        /// <returns></returns>
        Task<bool> Delete();

        /// <summary>
        /// Download File.
        /// </summary>
        /// <param name="FileSaveDir">Folder name where you saved the file.</param>
        /// <param name="FileName">FileName with the extension.</param>
        /// <param name="ReportCls">Report Progress Class</param>
        /// <param name="token">CancellationToken</param>
        /// <returns></returns>
        Task Download(string FileSaveDir, string FileName, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken));

        /// <summary>
        /// Download File for large files, because regular downloads fail if the file is so large. 
        /// We're using here HttpCompletionOption.ResponseHeadersRead to get the response header and only after that, we get the content with stream
        /// </summary>
        /// <param name="FileSaveDir">Folder name where you saved the file.</param>
        /// <param name="FileName">FileName with the extension.</param>
        /// <param name="ReportCls">Report Progress Class</param>
        /// <param name="token">CancellationToken</param>
        /// <returns></returns>
        Task DownloadLarge(string FileSaveDir, string FileName, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken));

        /// <summary>
        /// Download File as stream.
        /// </summary>
        /// <param name="ReportCls">Report Progress Class</param>
        /// <param name="token">CancellationToken</param>
        /// <returns></returns>
        Task<Stream> DownloadAsStream(IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken));

        /// <summary>
        /// Gets file metadata.
        /// </summary>
        /// <returns></returns>
        Task<JSON_GetFileMetadata> Metadata();

        /// <summary>
        /// Move file.
        /// </summary>
        /// <param name="DestinationFolderID">Destination Folder ID</param>
        /// <returns></returns>
        Task<bool> Move(string DestinationFolderID);

        /// <summary>
        /// Rename file.
        /// </summary>
        /// <param name="RenameTo">"The new name. Must contain an extension."</param>
        /// <returns></returns>
        Task<JSON_MoveFolder> Rename(string RenameTo);

        /// <summary>
        /// Set Artwork for Video/Audio Files.
        /// </summary>
        /// <param name="ImageID">Image ID</param>
        /// <returns></returns>
        Task<bool> SetArtworkForVideoAudio(string ImageID);

        /// <summary>
        /// Update File.
        /// </summary>
        /// <param name="FileToUP">Accept UploadTypes</param>
        /// <param name="TheUpType">Upload Type</param>
        /// <param name="Filename">Filename with the extension</param>
        /// <param name="ReportCls">Report Progress Class</param>
        /// <param name="token">CancellationToken</param>
        /// <returns></returns>
        Task<JSON_UploadLocalFile> Update(object FileToUP, Utilitiez.UploadTypes TheUpType, string Filename = null, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken));

        /// <summary>
        /// Replaces this file(A) with another on(B) and deletes the previous (A).
        /// </summary>
        /// <param name="DestinationFileID">Destination File ID</param>
        /// <returns></returns>
        Task<JSON_NoResponse> ReplaceWith(string DestinationFileID);

        /// <summary>
        /// Move file to trash.
        /// </summary>
        /// <returns></returns>
        Task<bool> Trash();
    }
}
