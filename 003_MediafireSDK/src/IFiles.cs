using MediafireSDK.JSON;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace MediafireSDK
{
    /// <summary>
    /// Batch form of IFile; each operation applies to every file ID the handle was created with.
    /// </summary>
    public interface IFiles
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
        /// Download Multiple Files As a ZIP archive.
        /// </summary>
        /// <param name="ZipSaveDir">The directory where you want to save the files in.</param>
        /// <param name="ZipFileName">The filename of the zip file.</param>
        /// <param name="ReportCls">Report Progress Class</param>
        /// <param name="token">CancellationToken</param>
        /// <returns></returns>
        Task DownloadAsZip(string ZipSaveDir, string ZipFileName, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken));

        /// <summary>
        /// Get the Response Json of the ZIP Object "DownloadUrl"
        /// </summary>
        /// <returns></returns>
        Task<JSON_NoResponse> GetDownloadUrlAsZip();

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
        /// Move file to trash.
        /// </summary>
        /// <returns></returns>
        Task<bool> Trash();
    }
}
