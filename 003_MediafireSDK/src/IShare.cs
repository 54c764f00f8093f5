using MediafireSDK.JSON;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using static MediafireSDK.Utilitiez;

namespace MediafireSDK
{
    /// <summary>
    /// Sharing and privacy calls that take explicit file or folder keys, so they can act on any
    /// item without a folder instance. A null LinkToGet fetches every link type. GetFilesLinks
    /// takes a list of keys for one request. In GetFileOneTimeUseUrl, a null UrlValidFor leaves
    /// expiry to the service. The listings are 1-based, the same as in IRoot, and the folder
    /// listings also sort by FilesOrderByEnum.
    /// </summary>
    public interface IShare
    {
        /// <summary>
        /// Sets privacy of one file by key. The result is read as JSON_MoveFolder.
        /// </summary>
        Task<JSON_MoveFolder> ChangeFilePrivacy(string FileID, PrivacyEnum Privacy);
        /// <summary>
        /// Folder counterpart of ChangeFilePrivacy with the same result type.
        /// </summary>
        Task<JSON_MoveFolder> ChangeFolderPrivacy(string FolderID, PrivacyEnum Privacy);
        /// <summary>
        /// Get links to this file.
        /// If no link type specified, links to all type are fetched
        /// </summary>
        /// <param name="FileID">Mediafire uses a quickkey code to identify any file - Magic Number.ID of file that you wish to fetch link(s) from the cloud. </param>
        /// <param name="LinkToGet">Sharing url(viewing in browser), download url(direct download link)</param>
        Task<JSON_GetFileLinks> GetFileLinks(string FileID, LinkTypeEnum? LinkToGet = null);
        /// <summary>
        /// Get a temporary direct download link that can be viewed only once
        /// If a valid time span is not specified then the download url expires after certain time.
        /// https://www.mediafire.com/developers/core_api/1.5/file/#get_info
        /// </summary>
        /// <param name="FileID">One time use url is generated for this file. Mediafire uses a quickkey code to identify any file - Magic Number.</param>
        /// <param name="DestroyAfterUse">Time to live immediately after first use: 0 or 1.</param>
        /// <param name="UrlValidFor">Custom: one time-use url valid for this time span</param>
        Task<JSON_GetFileMetadata> GetFileOneTimeUseUrl(string FileID, bool DestroyAfterUse = false, TimeSpan? UrlValidFor = null);
        /// <summary>
        /// Get links to the provided files
        /// https://www.mediafire.com/developers/core_api/1.5/file/#get_links
        /// </summary>
        /// <param name="FilesID">Mediafire uses a quickkey code to identify any file - Magic Number.</param>
        /// <param name="LinkToGet">Sharing url(viewing in browser), download url(direct download link)</param>
        Task<JSON_GetFileLinks> GetFilesLinks(List<string> FilesID, LinkTypeEnum? LinkToGet = null);
        /// <summary>
        /// https://www.mediafire.com/developers/core_api/1.5/folder/#get_files
        /// </summary>
        Task<JSON_ListFolder> ListPrivateFiles(string FolderID, FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// https://www.mediafire.com/developers/core_api/1.5/folder/#get_folders
        /// </summary>
        Task<JSON_ListFolder> ListPrivateFolders(string FolderID, FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Get list of public files inside a folder
        /// https://www.mediafire.com/developers/core_api/1.5/folder/#get_files
        /// </summary>
        /// <param name="FolderID">The folder key for the folder</param>
        /// <param name="OrderBy">Sort results.</param>
        /// <param name="Sort">Sort order.</param>
        /// <param name="Limit">Limit the number of results.</param>
        /// <param name="Offset">Offset of the first element of the response. Minimum value is 1.</param>
        /// <returns>JSON_ListFolder</returns>
        Task<JSON_ListFolder> ListPublicFiles(string FolderID, FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Get list of public folders inside a folder
        /// https://www.mediafire.com/developers/core_api/1.5/folder/#get_folders
        /// </summary>
        /// <param name="FolderID">The folder key for the folder</param>
        /// <param name="OrderBy">Sort results.</param>
        /// <param name="Sort">Sort order.</param>
        /// <param name="Limit">Limit the number of results.</param>
        /// <param name="Offset">Offset of the first element of the response. Minimum value is 1.</param>
        /// <returns>JSON_ListFolder</returns>
        Task<JSON_ListFolder> ListPublicFolders(string FolderID, FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
    }
}
