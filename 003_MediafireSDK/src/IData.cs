using MediafireSDK.JSON;
using System;
using System.IO;
using System.Security.Cryptography;
using System.Threading;
using System.Threading.Tasks;

namespace MediafireSDK
{
    /// <summary>
    /// Factory for file and folder handles by ID; creating a handle here does not itself call the
    /// service.
    /// </summary>
    public interface IData
    {
        /// <summary>
        /// Get File.
        /// </summary>
        /// <param name="FileID">File ID</param>
        /// <returns></returns>
        IFile File(string FileID);

        /// <summary>
        /// Get Files
        /// </summary>
        /// <param name="FilesID">Files ID</param>
        /// <returns></returns>
        IFiles Files(string[] FilesID);

        /// <summary>
        /// Get Folder.
        /// </summary>
        /// <param name="FolderID">Folder ID</param>
        /// <returns></returns>
        IFolder Folder(string FolderID);

        /// <summary>
        /// Get Folders
        /// </summary>
        /// <param name="FoldersID">Folders ID</param>
        /// <returns></returns>
        IFolders Folders(string[] FoldersID);

        /// <summary>
        /// Get Root Folder.
        /// </summary>
        /// <returns></returns>
        IRoot Root();

        /// <summary>
        /// Resize Direct Image Download Url.
        /// </summary>
        /// <param name="DirectImageUrl">DirectImageUrl</param>
        /// <param name="ImageResize">ImageResize</param>
        /// <returns></returns>
        string ResizeDirectImageUrl(string DirectImageUrl, Utilitiez.ImageResizeEnum ImageResize);

        /// <summary>
        /// Download File.
        /// </summary>
        /// <param name="FileDirectUrl">File Direct Download Url</param>
        /// <param name="FileSaveDir">Where you want to save it</param>
        /// <param name="FileName">File Name with the extension</param>
        /// <param name="ReportCls">Report Progress Class</param>
        /// <param name="token">CancellationToken</param>
        Task DownloadFile(string FileDirectUrl, string FileSaveDir, string FileName, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken));
    }
}
