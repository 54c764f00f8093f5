using MediafireSDK.JSON;
using System.Threading.Tasks;
using static MediafireSDK.Utilitiez;

namespace MediafireSDK
{

    /// <summary>
    /// Account root contract. Unlike IShare, these listings take no folder key and always act on
    /// the root. ListPrivateFolders and ListPublicFolders order by FilesOrderByEnum, not
    /// FoldersOrderByEnum, so folder-specific sort keys cannot be passed here. All listings are
    /// 1-based: with Limit 1000, a third page starts at Offset 2001. Public listings show only
    /// items whose privacy was changed, so a newly uploaded file does not appear in them by
    /// default. Search here has no IncludeTrash flag, unlike IFolder.Search.
    /// </summary>
    public interface IRoot
    {
        /// <summary>
        /// Key of the account root, usable wherever a parent folder key is expected, such as the
        /// destination of IFolder.Move.
        /// </summary>
        string RootID { get; }
        /// <summary>
        /// Get list of files within a folder.
        /// </summary>
        /// <param name="FilesFilter"> Filter results.</param>
        /// <param name="FilesOrderBy"> Sort results.</param>
        /// <param name="Sort"> Sort order.</param>
        /// <param name="Limit"> Limit the number of results.</param>
        /// <param name="Offset"> Offset of the first element of the response. Minimum value is 1.</param>
        /// <returns>JSON_ListFolder</returns>
        Task<JSON_ListFolder> ListFiles(FilesFilterEnum? FilesFilter = null, FilesOrderByEnum? FilesOrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Get list of folders within a folder.
        /// </summary>
        /// <param name="FoldersFilter"> Filter results.</param>
        /// <param name="FoldersOrderBy"> Sort results.</param>
        /// <param name="Sort"> Sort order.</param>
        /// <param name="Limit"> Limit the number of results.</param>
        /// <param name="Offset"> Offset of the first element of the response. Minimum value is 1.</param>
        /// <returns>JSON_ListFolder of folders in the cloud.</returns>
        Task<JSON_ListFolder> ListFolders(FoldersFilterEnum? FoldersFilter = null, FoldersOrderByEnum? FoldersOrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Get list of private files inside myfiles(root).
        /// Files placed here are only viewable
        /// by your account(or shared using native mediafire features).
        /// Note:
        /// Adding files to myfiles does not make them public.
        /// https://www.mediafire.com/developers/main.php#folder_get_files
        /// </summary>
        /// <param name="OrderBy"> Sort results.</param>
        /// <param name="Sort"> Sort order.</param>
        /// <param name="Limit"> Limit the number of results.</param>
        /// <param name="Offset"> Offset of the first element of the response. Minimum value is 1.</param>
        Task<JSON_ListFolder> ListPrivateFiles(FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Get list of private folders inside myfolders(root).
        /// Folders placed here are only viewable by your account.
        /// Note:
        /// Adding files to myfolders does not make them public.
        /// https://www.mediafire.com/developers/core_api/1.5/folder/#get_folders
        /// </summary>
        /// <param name="OrderBy"> Sort results.</param>
        /// <param name="Sort"> Sort order.</param>
        /// <param name="Limit"> Limit the number of results.</param>
        /// <param name="Offset"> Offset of the first element of the response. Minimum value is 1.</param>
        Task<JSON_ListFolder> ListPrivateFolders(FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Get list of public files inside myfiles(root).
        /// Files: placed here are only viewable by anyone with the link.
        /// Note:
        /// Files in myfiles will not appear using this call unless the
        /// privacy has been changed either with the web based file manager
        /// on MediaFire.com or with the File/Update API.
        /// https://www.mediafire.com/developers/main.php#folder_get_files
        /// </summary>
        /// <param name="OrderBy"> Sort results.</param>
        /// <param name="Sort"> Sort order.</param>
        /// <param name="Limit"> Limit the number of results.</param>
        /// <param name="Offset"> Offset of the first element of the response. Minimum value is 1.</param>
        Task<JSON_ListFolder> ListPublicFiles(FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Get list of public folders inside myfiles(root).
        /// Folders: placed here are only viewable by anyone with the link.
        /// Note:
        /// Folders in myfiles will not appear using this call unless the
        /// privacy has been changed with the web based file manager on MediaFire.com
        /// https://www.mediafire.com/developers/core_api/1.5/folder/#get_folders
        /// </summary>
        /// <param name="OrderBy"> Sort results.</param>
        /// <param name="Sort"> Sort order.</param>
        /// <param name="Limit"> Limit the number of results.</param>
        /// <param name="Offset"> Offset of the first element of the response. Minimum value is 1.</param>
        Task<JSON_ListFolder> ListPublicFolders(FilesOrderByEnum? OrderBy = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
        /// <summary>
        /// Search the file based on specific criteria within your Drive
        /// </summary>
        /// <param name="SearchKeyword">Search criteria(filename or folder, to include in this search)</param>
        /// <param name="Filter">Filter Results</param>
        /// <param name="Sort"> Sort order.</param>
        /// <param name="Limit">Limit the number of results.</param>
        /// <param name="Offset"> Offset of the first element of the response. Minimum value is 1.</param>
        Task<JSON_SearchRoot> Search(string SearchKeyword, FilesFilterEnum? Filter = null, SortEnum Sort = SortEnum.asc, int Limit = 1000, int Offset = 1);
    }
}
