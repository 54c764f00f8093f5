using System.Linq;

namespace MediafireSDK
{
    /// <summary>
    /// Paths are relative to the service's API base; the PHP file names do not always match the
    /// constant names.
    /// </summary>
    static class EndPoints
    {
        #region Account/User Functions
        /// <summary>
        /// Used by the calling application to request a session (action) token to occasionally revoke the distribution of login tokens.
        /// Session tokens are the equivalent of valid logins and should therefore be safeguarded accordingly.
        /// Although they are used in the same way as session tokens, action tokens do not provide login and must be application - specific 
        /// so an unauthorized application will not get passed off as an authorized one
        /// </summary>
        public const string User_GetActionToken = "/user/get_action_token.php";

        /// <summary>
        /// Allows application to revoke action tokens compromised by viruses, worms, or other malware
        /// </summary>
        public const string User_DestroyActionToken = "/user/destroy_action_token.php";

        /// <summary>
        /// Returns information about the account.
        /// </summary>
        public const string User_GetInfo = "/user/get_info.php";

        /// <summary>
        /// Obtains space usage and quota statistics for the current user(as well as upload usage in case of uploader functions, 
        /// and bandwidth when the application has been configured with a valid IP address for bandwidth limits)
        /// </summary>
        public const string User_GetLimits = "/user/get_limits.php";

        /// <summary>
        /// Exposes user configuration options for the MediaFire client. Values are given as strings and do not contain booleans
        /// </summary>
        public const string User_GetSettings = "/user/get_settings.php";

        /// <summary>
        /// Creates a new session token for the current user keeping the same skey. Signatures remain valid after this function call, however if the current
        /// session is invalidated, ALL session tokens bound to it will be invalidated as well
        /// </summary>
        public const string User_RenewSessionToken = "/user/renew_session_token.php";

        /// <summary>
        /// Get Session Token.
        /// </summary>
        public const string User_GetSessionToken = "/user/get_session_token.php";
        #endregion

        #region Folder
        /// <summary>
        /// Searches a folder by its name.
        /// </summary>
        public const string Folder_Search = "/folder/search.php";

        /// <summary>
        /// Returns list of files and folders contained in a folder
        /// </summary>
        public const string Folder_GetContent = "/folder/get_content.php";

        /// <summary>
        /// Creates a new folder in the account
        /// </summary>
        public const string Folder_Create = "/folder/create.php";

        /// <summary>
        /// Copy folder.
        /// </summary>
        public const string Folder_Copy = "/folder/copy.php";

        /// <summary>
        /// Move folder using API.
        /// </summary>
        public const string Folder_Move = "/folder/move.php";

        /// <summary>
        /// Deletes existing folder. This action cannot be undone.
        /// </summary>
        public const string Folder_Delete = "/folder/purge.php";

        /// <summary>
        /// Move folder to trash.
        /// </summary>
        public const string Folder_Trash = "/folder/delete.php";

        /// <summary>
        /// Rename a folder.
        /// </summary>
        public const string Folder_Rename = "/folder/update.php";

        /// <summary>
        /// Get folder metadata.
        /// </summary>
        public const string Folder_Metadata = "/folder/get_info.php";
        #endregion

        #region RecycleBin
        /// <summary>
        /// Get the content of Recycle bin.
        /// </summary>
        public const string RecycleBin_GetContent = "/device/get_trash.php";

        /// <summary>
        /// Empties the Trash ( a.k.a. Recycle Bin ), irreversibly destroying all files in the trash.
        /// </summary>
        public const string RecycleBin_Empty = "/device/empty_trash.php";

        #endregion

        #region File
        /// <summary>
        /// Returns a list of download links, normal - download url and direct - download url.
        /// </summary>
        public const string File_GetLinks = "/file/get_links.php";
        public const string File_OneTimeDownload = "/file/one_time_download.php";

        /// <summary>
        /// Renames a file in a MediaFire account.
        /// </summary>
        public const string File_Rename = "/file/update.php";

        /// <summary>
        /// Copies a file from one folder to another.
        /// </summary>
        public const string File_Copy = "/file/copy.php";

        /// <summary>
        /// Move file using API.
        /// </summary>
        public const string File_Move = "/file/move.php";

        /// <summary>
        /// Deletes existing file. This action cannot be undone.
        /// </summary>
        public const string File_Delete = "/file/purge.php";

        /// <summary>
        /// Move file to trash.
        /// </summary>
        public const string File_Trash = "/file/delete.php";

    
        /// <summary>
        /// Get file metadata.
        /// </summary>
        public const string File_Metadata = "/file/get_info.php";

        /// <summary>
        /// Upload file from remote web source
        /// </summary>
        public const string File_RemoteUpload = "/upload/add_web_upload.php";

        /// <summary>
        /// Downloads multiple files from MediaFire as a ZIP archive.
        /// </summary>
        public const string File_DownloadUrlAsZip = "/file/zip.php";

        public const string File_SetArtwork = "/file/set_artwork.php";
        #endregion
    }
}
