using MediafireSDK.JSON;
using System;
using System.Threading;
using System.Threading.Tasks;
using static MediafireSDK.Utilitiez;

namespace MediafireSDK
{
    /// <summary>
    /// Operations on one folder that the implementing instance already identifies, so no member
    /// takes a key for that folder itself. Only Copy and Move take a key, and it names the
    /// destination parent. Listing and search use a 1-based Offset, so with the default Limit of
    /// 1000 the second page starts at Offset 1001, not 1000. Upload methods take the file as a
    /// plain object, so the accepted runtime types are set by the implementation, not by this
    /// contract. A null Filename keeps the default name, and a null ReportCls means no progress is
    /// reported. The default token can never be cancelled, so callers who need to abort must pass
    /// their own. Upload, UploadLarge and UploadResumable all take an UploadTypes value as well, so
    /// the method name and that argument both describe the upload method. Result types differ
    /// between similar calls: Delete and Rename return JSON_MoveFolder, and Trash returns
    /// JSON_CopyFolder. Code that reads these results must use the declared type rather than assume
    /// one per action.
    /// </summary>
    public interface IFolder
    {
        /// <summary>
        /// Copy a folder
        /// https://www.mediafire.com/developers/main.php#folder_copy
        /// </summary>
        /// <param name="DestinationFolderID">Folder key of new parent folder.</param>
        Task<JSON_CopyFolder> Copy(string DestinationFolderID);
        /// <summary>
        /// Create a new folder
        /// https://www.mediafire.com/developers/main.php#folder_create
        /// </summary>
        /// <param name="FolderName"> Desired folder name.</param>
        /// <param name="AutoRename">"yes" (default) = If there is a foldername conflict when auto_rename as specified the API will auto generate a new unique foldername - "no" = If there is a foldername conflict when auto_rename as specified the API will generate an error indicating such.</param>
        Task<JSON_CreateNewFolder> Create(string FolderName, bool AutoRename);
        /// <summary>
        /// Delete a folder
        /// https://www.mediafire.com/developers/main.php#folder_delete
        /// </summary>
        Task<JSON_MoveFolder> Delete();
        /// <summary>
        /// Check if a folder exists in a directory
        /// </summary>
        /// <param name="Foldername"> Desired folder name.</param>
        Task<bool> Exists(string Foldername);
        /// <summary>
        /// Get list of files within a folder.
        /// </summary>
        /// <param name="FilesFilter"> Filter results.</param>
        /// <param name="FilesOrderBy"> Sort results.</param>
        /// <param name="Sort"> Sort order.</param>
        /// <param name="Limit"> Limit the number of results.</param>
        /// <param name="Offset"> Offset of the first element of the response. Minimum value is 1.</param>
        Task<JSON_ListFolder> ListFiles(FilesFilterEnum? FilesFilter = null, FilesOrderByEnum? FilesOrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Get list of folders within a folder.
        /// </summary>
        /// <param name="FoldersFilter"> Filter results.</param>
        /// <param name="FoldersOrderBy"> Sort results.</param>
        /// <param name="Sort"> Sort order.</param>
        /// <param name="Limit"> Limit the number of results.</param>
        /// <param name="Offset"> Offset of the first element of the response. Minimum value is 1.</param>
        Task<JSON_ListFolder> ListFolders(FoldersFilterEnum? FoldersFilter = null, FoldersOrderByEnum? FoldersOrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Get folder details
        /// https://www.mediafire.com/developers/main.php#folder_get_info
        /// </summary>
        Task<JSON_GetFolderMetadata> Metadata();
        /// <summary>
        /// Move a folder
        /// https://www.mediafire.com/developers/main.php#folder_move
        /// </summary>
        /// <param name="DestinationFolderID"> Folder key of new parent folder. New parent folder can be myfiles (Own root).</param>
        Task<JSON_MoveFolder> Move(string DestinationFolderID);
        /// <summary>
        /// Update properties of an existing folder
        /// Possible uses: rename folder
        /// https://www.mediafire.com/developers/main.php#folder_update
        /// </summary>
        Task<JSON_MoveFolder> Rename(string RenameTo);
        /// <summary>
        /// Search within a folder
        /// https://www.mediafire.com/developers/main.php#search_folder
        /// </summary>
        Task<JSON_SearchRoot> Search(string SearchKeyword, FilesFilterEnum? Filter = null, bool IncludeTrash = false, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Move a folder to trash
        /// https://www.mediafire.com/developers/main.php#folder_trash
        /// </summary>
        Task<JSON_CopyFolder> Trash();
        /// <summary>
        /// Upload a local file.
        /// </summary>
        /// <param name="FileToUP">File to upload.</param>
        /// <param name="TheUpType">How to upload(Mediafire has 3 upload Methods, simple
        /// for files &lt;=4 mb, resumable up to 20 GB &amp; large for very large files)</param>
        /// <param name="Filename">Uploaded file name.</param>
        /// <param name="WhatIfFileAlreadyExists">What the upload should do if file already exsits in the cloud.</param>
        /// <param name="ReportCls">Progress report class, see ReportStatus.</param>
        Task<JSON_UploadLocalFile> Upload(object FileToUP, UploadTypes TheUpType, string Filename = null,
            IfAlreadyExist WhatIfFileAlreadyExists = IfAlreadyExist.keep, IProgress<ReportStatus> ReportCls = null, CancellationToken token = new CancellationToken());
        /// <summary>
        /// Upload a LARGE local file.
        /// If file is greater than 4 MegaByte it is recommended to use this upload type
        /// </summary>
        /// <param name="FileToUP">File to upload.</param>
        /// <param name="TheUpType">How to upload(Mediafire has 3 upload Methods, simple
        /// for files &lt;=4 mb, resumable up to 20 GB &amp; large for very large files)</param>
        /// <param name="Filename">Uploaded file name.</param>
        /// <param name="WhatIfFileAlreadyExists">What the upload should do if file already exsits in the cloud.</param>
        /// <param name="ReportCls">Progress report class, see ReportStatus.</param>
        Task<JSON_UploadLocalFile> UploadLarge(object FileToUP, UploadTypes TheUpType, string Filename = null,
            IfAlreadyExist WhatIfFileAlreadyExists = IfAlreadyExist.keep, IProgress<ReportStatus> ReportCls = null, CancellationToken token = new CancellationToken());
        /// <summary>
        /// Upload a larger local file/large file (up to 200GB)
        /// Read more:
        /// https://www.mediafire.com/developers/core_api/1.5/resumable_upload/
        /// </summary>
        /// <param name="FileToUP">File to upload.</param>
        /// <param name="TheUpType">How to upload(Mediafire has 3 upload Methods, simple
        /// for files &lt;=4 mb, resumable up to 20 GB &amp; large for very large files)</param>
        /// <param name="Filename">Uploaded file name.</param>
        /// <param name="WhatIfFileAlreadyExists">What the upload should do if file already exsits in the cloud.</param>
        /// <param name="ReportCls">Progress report class, see ReportStatus.</param>
        Task<JSON_UploadLocalFile> UploadResumable(object FileToUP, UploadTypes TheUpType, string Filename = null,
            IfAlreadyExist WhatIfFileAlreadyExists = IfAlreadyExist.keep, IProgress<ReportStatus> ReportCls = null, CancellationToken token = new CancellationToken());
        /// <summary>
        /// Upload a remote file in your drive.
        /// </summary>
        /// <param name="UrlToUP">The link we would like MF to upload to user's drive.</param>
        /// <param name="Filename">Desired filename or null for link's default filename.</param>
        Task<JSON_UploadRemoteFile> UploadRemotly(string UrlToUP, string Filename = null);



        /// <summary>
        /// Get Metadata of files in the folder using the filename
        /// https://www.mediafire.com/developers/core_api/1.5/folder/#get_metadata_by_filename
        /// </summary>
        Task<JSON_GetFileMetadataByFilename> GetFileMetadataByFilename(string Filename, bool Recursive);

        /// <summary>
        /// Get Metadata of folders in the folder using the filename
        /// https://www.mediafire.com/developers/core_api/1.5/folder/#get_metadata_by_name
        /// </summary>
        Task<JSON_GetFolderMetadataByFoldername> GetFolderMetadataByFoldername(string Foldername, bool Recursive);
    }
}
