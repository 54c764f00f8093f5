using MediafireSDK.JSON;
using System.Threading;
using System.Threading.Tasks;

namespace MediafireSDK
{
    /// <summary>
    /// Batch form of the folder operations, acting on a set of folders the implementation already
    /// holds, so no call lists the source keys. Copy accepts several destination keys in one
    /// comma-separated string, while Move takes a single parent key. DownloadAsZip returns no
    /// result; its output is the file written from ZipSaveDir and ZipFileName. A null ReportCls and
    /// the default token mean no progress reporting and no cancellation. Both zip members are
    /// marked in their own comments as working only under OAuth.
    /// </summary>
    public interface IFolders
    {
        /// <summary>
        /// Copy multiple folders to a destination folder
        /// https://www.mediafire.com/developers/main.php#folder_copy
        /// </summary>
        /// <param name="DestinationFolderID">Destination folder keys (comma separated). Folder keys of new parent folder(s).</param>
        Task<JSON_CopyFolder> Copy(string DestinationFolderID);
        /// <summary>
        /// Delete multiple folders
        /// https://www.mediafire.com/developers/main.php#folder_delete
        /// </summary>
        Task<JSON_MoveFolder> Delete();
        /// <summary>
        /// Move multiple folders to a destination
        /// https://www.mediafire.com/developers/main.php#folder_move
        /// </summary>
        /// <param name="DestinationFolderID"> Folder key of new parent folder.</param>
        Task<JSON_MoveFolder> Move(string DestinationFolderID);

        /// <summary>
        /// Trash multiple folders
        /// https://www.mediafire.com/developers/main.php#folder_trash
        /// </summary>
        Task<JSON_CopyFolder> Trash();
        /// <summary>
        /// Download multiple folders as zip file. * OAUTH ONLY
        /// https://www.mediafire.com/developers/main.php#download_folder_as_zip
        /// </summary>
        /// <param name="ZipSaveDir">Directory (full path) in which to save the zip.</param>
        /// <param name="ZipFileName">Zip file name downloaded from the cloud.</param>
        /// <param name="ReportCls"> Progress report class, see ReportStatus.</param>
        /// <param name="token">Cancellation Token.</param>
        Task DownloadAsZip(string ZipSaveDir, string ZipFileName, System.IProgress<ReportStatus> ReportCls = null, CancellationToken token = new CancellationToken());
        /// <summary>
        /// Get Download link(s) for multiple folders as an archive. * OAUTH ONLY
        /// </summary>
        Task<JSON_NoResponse> GetDownloadUrlAsZip();


    }
}
