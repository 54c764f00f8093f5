/*
 * Maps the API's JSON replies onto Newtonsoft.Json classes. Each JSON_X class derives from
 * Response<T>, so the top-level response object lands in a paired _Response class whose properties
 * bind to its keys. JsonProperty renames wire keys such as quickkey and folderkey to FileID and
 * FolderID. The folder and file metadata classes are reused by listing, search, trash and
 * existence replies. A few read-only properties interpret the raw strings after deserialization.
 * The by-name and existence types compare their results against a name field that code must fill
 * before those properties are read.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;

namespace MediafireSDK.JSON
{
    #region GetSessionToken
    /// <summary>
    /// The payload is read through the inherited response property, as with every JSON_X wrapper
    /// below.
    /// </summary>
    public class JSON_GetSessionToken : Response<JSON_GetSessionToken_Response>
    {
    }
    public class JSON_GetSessionToken_Response
    {
        /// <summary>
        /// Session token valid until next call that changes SID.
        /// </summary>
        public string session_token { get; set; }
        /// <summary>
        /// Kept as the raw text the server sends; no date or number parsing happens here.
        /// </summary>
        public string time { get; set; }
        /// <summary>
        /// Secret key used in uploads. Valid until next call that changes SID.
        /// </summary>
        public string secret_key { get; set; }

        /// <summary>
        /// ekey - Non valid encrypted email (Developer API beta)
        /// pkey - Non valid encrypted password (Developer API beta)
        /// </summary>
        public string ekey { get; set; }
        public string pkey { get; set; }
    }
    #endregion

    #region GetActionToken
    /// <summary>
    /// Returned by IAccount.GetActionToken; action_token is the string that
    /// IAccount.RevokeActionToken later takes.
    /// </summary>
    public class JSON_GetActionToken : Response<JSON_GetActionToken_Response>
    {
    }
    public class JSON_GetActionToken_Response
    {
        public string action_token { get; set; }
    }
    #endregion

    #region GetUserInfo
    /// <summary>
    /// User details sit one level deeper than most payloads, under user_info inside the response
    /// object.
    /// </summary>
    public class JSON_UserInfo : Response<JSON_UserInfo_Response> { }
    public class JSON_UserInfo_Response
    {
        public User_Info user_info { get; set; }
    }

    /// <summary>
    /// Nearly every field is a string, including sizes, flags and dates, so callers parse them
    /// themselves; only the three linked-account objects are nested types.
    /// </summary>
    public class User_Info
    {
        /// <summary>
        /// Encrypted email
        /// </summary>
        public string ekey { get; set; }

        /// <summary>
        /// Email
        /// </summary>
        public string email { get; set; }

        /// <summary>
        /// First Name
        /// </summary>
        public string first_name { get; set; }

        /// <summary>
        /// Last Name
        /// </summary>
        public string last_name { get; set; }

        /// <summary>
        /// User Display Name
        /// </summary>
        public string display_name { get; set; }

        /// <summary>
        /// Gender
        /// </summary>
        public string gender { get; set; }

        /// <summary>
        /// Birth Date
        /// </summary>
        public string birth_date { get; set; }

        /// <summary>
        /// Location
        /// </summary>
        public string location { get; set; }

        /// <summary>
        /// Website
        /// </summary>
        public string website { get; set; }

        /// <summary>
        /// User Premium
        /// </summary>
        public string premium { get; set; }

        public string bandwidth { get; set; }
        public string created { get; set; }
        public string validated { get; set; }
        public string tos_accepted { get; set; }
        /// <summary>
        /// used_storage_size and the storage fields around it stay strings, so comparing usage
        /// against storage_limit needs explicit parsing first.
        /// </summary>
        public string used_storage_size { get; set; }
        public string base_storage { get; set; }

        /// <summary>
        /// Bonus Storage
        /// </summary>
        public string bonus_storage { get; set; }

        /// <summary>
        /// Storage Limit
        /// </summary>
        public string storage_limit { get; set; }

        /// <summary>
        /// Storage Limit Exceeded
        /// </summary>
        public string storage_limit_exceeded { get; set; }
        /// <summary>
        /// Left as an unparsed string.
        /// </summary>
        public string options { get; set; }

        /// <summary>
        /// Passwordless facebook Account Linked or not
        /// </summary>
        public Facebook facebook { get; set; }

        /// <summary>
        /// Passwordless Google Account Linked or not
        /// </summary>
        public Gmail gmail { get; set; }

        /// <summary>
        /// Passwordless Twitter Account Linked or not
        /// </summary>
        public Twitter twitter { get; set; }
        public string one_time_key_request_max_count { get; set; }
        /// <summary>
        /// True only when storage_limit_exceeded is exactly "yes" in that case; "Yes", "no", an
        /// empty string and a missing field (null) all give false.
        /// </summary>
        public bool StorageOverQuota
        {
            get
            {
                if (storage_limit_exceeded == "yes")
                    return true;
                else return false;
            }
        }
    }

    /// <summary>
    /// Each linked-account object holds a single linked flag as text, one object per login
    /// provider.
    /// </summary>
    public class Facebook
    {
        public string linked { get; set; }
    }

    public class Gmail
    {
        public string linked { get; set; }
    }

    public class Twitter
    {
        public string linked { get; set; }
    }
    #endregion

    #region GetSpaceQuota
    /// <summary>
    /// Quota figures come back as strings; for example, storage_used "500" and storage_limit "1000"
    /// must be parsed before any arithmetic or comparison.
    /// </summary>
    public class JSON_SpaceQuota : Response<JSON_SpaceQuota_Response> { }
    public class JSON_SpaceQuota_Response
    {
        public string storage_base { get; set; }
        public string storage_bonus { get; set; }
        public string storage_limit { get; set; }
        public string storage_used { get; set; }
        public string bandwidth_limit { get; set; }
        public string bandwidth_used { get; set; }
        public string one_time_keys_limit { get; set; }
        public string one_time_keys_today { get; set; }
        public string streaming_bandwidth_limit { get; set; }
        public string streaming_bandwidth_today { get; set; }
    }
    #endregion

    #region GetUserSettings
    /// <summary>
    /// Settings are nested under the settings key of the response object.
    /// </summary>
    public class JSON_UserSettings : Response<JSON_UserSettings_Response> { }
    public class JSON_UserSettings_Response
    {
        public Settings settings { get; set; }
    }

    public class Settings
    {
        /// <summary>
        /// Validated
        /// </summary>
        public string validated { get; set; }

        /// <summary>
        /// Instant Uploads Enabled
        /// </summary>
        public string instant_uploads_enabled { get; set; }

        /// <summary>
        /// Show Download Page
        /// </summary>
        public Show_Download_Page show_download_page { get; set; }
        /// <summary>
        /// Repeats storage fields also found on User_Info; here they are plain strings with no
        /// computed over-quota helper.
        /// </summary>
        public string used_storage_size { get; set; }

        /// <summary>
        /// Storage Limit
        /// </summary>
        public string storage_limit { get; set; }

        /// <summary>
        /// Storage Limit Exceeded
        /// </summary>
        public string storage_limit_exceeded { get; set; }
        /// <summary>
        /// The remaining settings are kept as the server's text.
        /// </summary>
        public string previous_file_versions { get; set; }
        public string default_share_link_status { get; set; }
    }


    /// <summary>
    /// Holds three download-page flags, one for each pairing of uploader and downloader, each
    /// stored as a string.
    /// </summary>
    public class Show_Download_Page
    {
        public string me_from_me { get; set; }
        public string me_from_others { get; set; }
        public string others_from_me { get; set; }
    }
    #endregion

    #region RenewSessionToken
    /// <summary>
    /// Returned by both IAccount.RenewToken overloads; only the new session_token is read from the
    /// reply.
    /// </summary>
    public class JSON_RenewToken : Response<JSON_RenewToken_Response>
    {
    }
    public class JSON_RenewToken_Response
    {
        public string session_token { get; set; }
    }
    #endregion

    #region File/UploadRemoteFile
    /// <summary>
    /// upload_key is exposed as JobID, the key the reply gives for the web upload.
    /// </summary>
    public class JSON_UploadRemoteFile : Response<JSON_UploadRemoteFile_Response> { }
    public class JSON_UploadRemoteFile_Response
    {
        [Newtonsoft.Json.JsonProperty("upload_key")]
        public string JobID { get; set; }
    }
    #endregion

    #region  Get File MetadataBy FileName
    /// <summary>
    /// Wraps search hits so that one hit can be chosen by name.
    /// </summary>
    public class JSON_GetFileMetadataByFilename : Response<JSON_GetFileMetadataByFilename_Response>
    {
        /// <summary>
        /// Search result using the FileNameToGet.
        /// </summary>
        public JSON_FileMetadata FileMetaData
        {
            get
            {
                // Picks the first hit whose name equals FileNameToGet after ToLower on both sides,
                // using the current culture. With hits "Notes.txt" and "notes.TXT" and
                // FileNameToGet "NOTES.txt", the first, "Notes.txt", is returned, and no match
                // gives null. A null ResultsList, a null FileNameToGet or a hit with a null name
                // throws NullReferenceException.
                return response.ResultsList.Where(fld => fld.name.ToLower().Equals(response.FileNameToGet.ToLower())).FirstOrDefault();
            }
        }
    }

    /// <summary>
    /// FileNameToGet has no JsonProperty, so it binds only to a key of that same name; otherwise it
    /// stays null until code sets it.
    /// </summary>
    public class JSON_GetFileMetadataByFilename_Response
    {
        /// <summary>
        /// JSON_FileMetadata
        /// </summary>
        [JsonProperty("results")]
        public List<JSON_FileMetadata> ResultsList { get; set; }

        /// <summary>
        /// FileNameToGet
        /// </summary>
        public string FileNameToGet { get; set; }
    }
    #endregion

    #region  Get Folder MetadataBy FolderName
    public class JSON_GetFolderMetadataByFoldername : Response<JSON_GetFolderMetadataByFoldername_Response>
    {
        /// <summary>
        /// Search result using the FolderNameToGet.
        /// </summary>
        public JSON_FolderMetadata FolderMetaData
        {
            get
            {
                // Uses the same case-insensitive, whole-name, first-match rule as the file lookup,
                // applied to folder names against FolderNameToGet; duplicate folder names yield
                // only the first.
                return response.ResultsList.Where(fld => fld.name.ToLower().Equals(response.FolderNameToGet.ToLower())).FirstOrDefault();
            }
        }
    }

    /// <summary>
    /// FolderNameToGet must be set before FolderMetaData is read, since calling ToLower on null
    /// throws.
    /// </summary>
    public class JSON_GetFolderMetadataByFoldername_Response
    {
        /// <summary>
        /// JSON_FolderMetadata
        /// </summary>
        [JsonProperty("results")]
        public List<JSON_FolderMetadata> ResultsList { get; set; }

        /// <summary>
        /// FolderNameToGet
        /// </summary>
        public string FolderNameToGet { get; set; }
    }
    #endregion

    #region Check If File Exist
    /// <summary>
    /// An existence check built on the same search-results shape as the by-name lookups.
    /// </summary>
    public class JSON_CheckIfFileExist : Response<JSON_CheckIfFileExist_Response>
    {
    }

    public class JSON_CheckIfFileExist_Response
    {
        /// <summary>
        /// results_count is the server's text and is not used by Exists, which counts matches
        /// itself.
        /// </summary>
        public string results_count { get; set; }
        [JsonProperty("results")]
        public List<JSON_FileMetadata> ResultsList { get; set; }

        public string FileNameToCheck { get; set; }
        public bool Exists
        {
            get
            {
                // Counts hits whose whole name matches FileNameToCheck ignoring case. For example,
                // "a.txt" against "A.TXT" counts 1, while a hit named "a.txt.bak" does not count
                // because Equals compares the entire name.
                int matchCount = ResultsList.Where(fld => fld.name.ToLower().Equals(FileNameToCheck.ToLower())).Count();
                // Any positive count means the file exists. An empty ResultsList gives 0 and
                // false, while a null ResultsList or a null FileNameToCheck throws.
                return (matchCount > 0) ? true : false;
            }
        }
    }
    #endregion

    #region Check If Folder Exist
    public class JSON_CheckIfFolderExist : Response<JSON_CheckIfFolderExist_Response>
    {
    }

    public class JSON_CheckIfFolderExist_Response
    {
        public string results_count { get; set; }
        [JsonProperty("results")]
        public List<JSON_FolderMetadata> ResultsList { get; set; }

        /// <summary>
        /// FolderNameToCheck must be assigned before Exists is read.
        /// </summary>
        public string FolderNameToCheck { get; set; }
        public bool Exists
        {
            get
            {
                // Applies the same whole-name, case-insensitive comparison as the file check, but
                // to folder names.
                int matchCount = ResultsList.Where(fld => fld.name.ToLower().Equals(FolderNameToCheck.ToLower())).Count();
                return (matchCount > 0) ? true : false;
            }
        }
    }
    #endregion

    #region File/UploadLocalFile
    public class JSON_UploadLocalFile : Response<JSON_UploadLocalFile_Response>
    {
    }

    /// <summary>
    /// Carries the same error fields as JSON_ErrorResponse next to the upload payload, so one type
    /// can hold either a failure reply or a doupload result.
    /// </summary>
    public class JSON_UploadLocalFile_Response
    {
        /// <summary>
        /// Message
        /// </summary>
        [JsonProperty("message")]
        public string _ErrorMessage { get; set; }

        /// <summary>
        /// Error Code
        /// </summary>
        [JsonProperty("error")]
        public Int32 _ErrorCode { get; set; }

        /// <summary>
        /// Status
        /// </summary>
        [JsonProperty("result")]
        public Utilitiez.StatusJSONEnum _Status { get; set; }
        /// <summary>
        /// doupload stays null when the reply has no such key.
        /// </summary>
        public JSON_UploadLocalFile_Doupload doupload { get; set; }
        public string server { get; set; }
    }

    /// <summary>
    /// key is the file's quickkey, the same identifier JSON_FileMetadata exposes as FileID.
    /// </summary>
    public class JSON_UploadLocalFile_Doupload
    {
        /// <summary>
        /// The upload result code, kept as text.
        /// </summary>
        public string result { get; set; }
        /// <summary>
        /// QuickKey
        /// </summary>
        public string key { get; set; }
    }
    #endregion

    #region Folder/GetContent
    public class JSON_ListFolder : Response<JSON_ListFolder_Response>
    {
    }
    /// <summary>
    /// Folder listings come back in chunks; folder_content holds the current chunk.
    /// </summary>
    public class JSON_ListFolder_Response
    {
        /// <summary>
        /// 0= Synchronous / 1= doing operation in a separate thread and returning right away
        /// </summary>
        public string asynchronous { get; set; }
        public JSON_ListFolder_Folder_Content folder_content { get; set; }
    }

    public class JSON_ListFolder_Folder_Content
    {
        /// <summary>
        /// chunk_size and chunk_number are strings, so they must be parsed before any paging
        /// arithmetic.
        /// </summary>
        public string chunk_size { get; set; }

        public string chunk_number { get; set; }

        /// <summary>
        /// Either list stays null when the reply omits its key.
        /// </summary>
        [JsonProperty("folders")]
        public List<JSON_FolderMetadata> FoldersList { get; set; }

        [JsonProperty("files")]
        public List<JSON_FileMetadata> FilesList { get; set; }

        /// <summary>
        /// Indicates if there are more results to the request.
        /// </summary>
        public string more_chunks { get; set; }

        /// <summary>
        /// Treats every value except exactly "no" as more to fetch: "yes" gives true, and so do
        /// "No" and a missing field (null). A paging loop driven by this property ends only when
        /// the server sends "no".
        /// </summary>
        public bool HasMore
        {
            get
            {
                return (more_chunks == "no") ? false : true;
            }
        }
    }

    #region Metadata All
    /// <summary>
    /// Reused by folder listings, search, folder metadata, the recycle bin and the by-name and
    /// existence replies.
    /// </summary>
    public class JSON_FolderMetadata
    {
        /// <summary>
        /// Folder ID
        /// </summary>
        [JsonProperty("folderkey")]
        public string FolderID { get; set; }

        /// <summary>
        /// Folder Name
        /// </summary>
        public string name { get; set; }

        /// <summary>
        /// Public / Private
        /// </summary>
        public Utilitiez.PrivacyEnum privacy { get; set; }

        /// <summary>
        /// created stays text, while created_utc below is parsed into a DateTime during
        /// deserialization.
        /// </summary>
        public string created { get; set; }
        public string revision { get; set; }
        public string flag { get; set; }

        /// <summary>
        /// Folder Permissions
        /// </summary>
        public JSON_FolderPermissions permissions { get; set; }
        /// <summary>
        /// Unlike the string counts in other replies, these counts and total_size are Int64, so
        /// they are parsed at deserialization and a non-numeric value fails there rather than
        /// later.
        /// </summary>
        public Int64 file_count { get; set; }
        public Int64 folder_count { get; set; }
        public string dropbox_enabled { get; set; }
        public Int64 total_folders { get; set; }
        public Int64 total_files { get; set; }
        public Int64 total_size { get; set; }
        public DateTime created_utc { get; set; }
        public string owner_name { get; set; }
    }

    public class JSON_FolderPermissions
    {
        public string value { get; set; }
        /// <summary>
        /// The @ prefix escapes the C# keyword, so this property's name is explicit and it binds to
        /// that key.
        /// </summary>
        public string @explicit { get; set; }
        public string read { get; set; }
        public string write { get; set; }
    }

    /// <summary>
    /// The shared file shape for listings, search, file metadata, the recycle bin and the by-name
    /// and existence replies; filename and quickkey are renamed to name and FileID.
    /// </summary>
    public class JSON_FileMetadata
    {
        /// <summary>
        /// File ID
        /// </summary>
        [JsonProperty("quickkey")]
        public string FileID { get; set; }

        /// <summary>
        /// Only its first eight characters are used, by ImgUrl.
        /// </summary>
        public string hash { get; set; }

        /// <summary>
        /// File Name
        /// </summary>
        [JsonProperty("filename")]
        public string name { get; set; }

        public string description { get; set; }

        /// <summary>
        /// Int64, so sizes beyond the Int32 range fit.
        /// </summary>
        public Int64 size { get; set; }

        /// <summary>
        /// Public / Private
        /// </summary>
        public Utilitiez.PrivacyEnum privacy { get; set; }
        public string created { get; set; }
        public string password_protected { get; set; }

        public string mimetype { get; set; }

        /// <summary>
        /// File Type
        /// </summary>
        public Utilitiez.FilesFilterEnum filetype { get; set; }

        public string view { get; set; }

        /// <summary>
        /// File Permissions
        /// </summary>
        public JSON_FolderPermissions permissions { get; set; }

        /// <summary>
        /// downloads and views are numbers here, parsed at deserialization.
        /// </summary>
        public Int64 downloads { get; set; }

        public Int64 views { get; set; }

        /// <summary>
        /// Per-file links object; it is null when the reply carries no links key.
        /// </summary>
        public JSON_ListFolder_Links links { get; set; }

        public DateTime created_utc { get; set; }
        public string ImgUrl
        {
            get
            {
                // Only files whose filetype deserialized as image get a preview address; every
                // other type returns null.
                if (filetype == Utilitiez.FilesFilterEnum.image)
                {
                    // Takes at most the first 8 characters of hash, so "9f2c41aa07b3" gives
                    // "9f2c41aa"; a shorter hash gives all of it, and a null hash throws.
                    var FileHash = new string(hash.Take(8).ToArray());
                    // Builds the preview address from that prefix and FileID, followed by a fixed
                    // suffix and extension; it is recomputed on each read and never stored.
                    return string.Format("http://www.mediafire.com/convkey/{0}/{1}zg.jpg", FileHash, FileID);
                }
                else
                    return null;
            }
        }
    }

    /// <summary>
    /// Holds only normal_download and view; among these classes, direct_download appears only on
    /// JSON_GetFileLinks_Link.
    /// </summary>
    public class JSON_ListFolder_Links
    {
        /// <summary>
        /// Normal Download Link
        /// </summary>
        public string normal_download { get; set; }

        /// <summary>
        /// Views Link
        /// </summary>
        public string view { get; set; }
    }
    #endregion

    #endregion

    #region Folder/Search
    /// <summary>
    /// A search reply that carries both folders and files in one response.
    /// </summary>
    public class JSON_SearchRoot : Response<JSON_SearchRoot_Response>
    {
    }
    public class JSON_SearchRoot_Response
    {
        public string search_version { get; set; }
        public string results_count { get; set; }
        /// <summary>
        /// With no JsonProperty, FoldersList and FilesList bind to keys of their own names, and a
        /// missing key leaves them null.
        /// </summary>
        public List<JSON_FolderMetadata> FoldersList { get; set; }
        public List<JSON_FileMetadata> FilesList { get; set; }
    }
    #endregion

    #region Folder/GetMetadata
    public class JSON_GetFolderMetadata : Response<JSON_GetFolderMetadata_Response>
    {
    }

    /// <summary>
    /// Folder metadata arrives under folder_info and reuses JSON_FolderMetadata.
    /// </summary>
    public class JSON_GetFolderMetadata_Response
    {
        public JSON_FolderMetadata folder_info { get; set; }
    }
    #endregion

    #region Folder/Create
    public class JSON_CreateNewFolder : Response<JSON_CreateNewFolder_Response>
    { }

    /// <summary>
    /// The folder ID is read from folder_key, with an underscore, whereas JSON_FolderMetadata reads
    /// folderkey.
    /// </summary>
    public class JSON_CreateNewFolder_Response
    {
        /// <summary>
        /// Folder Privacy
        /// </summary>
        public Utilitiez.PrivacyEnum privacy { get; set; }

        /// <summary>
        /// Folder ID
        /// </summary>
        [JsonProperty("folder_key")]
        public string FolderID { get; set; }

        /// <summary>
        /// Parent Folder ID
        /// </summary>
        [JsonProperty("parent_folderkey")]
        public string ParentID { get; set; }

        /// <summary>
        /// Folder Name
        /// </summary>
        [JsonProperty("name")]
        public string FolderName { get; set; }
    }
    #endregion

    #region Folder/Copy
    public class JSON_CopyFolder : Response<JSON_CopyFolder_Response>
    {
    }

    /// <summary>
    /// new_folderkey is exposed as NewFolderID, the ID of the copy rather than of the source.
    /// </summary>
    public class JSON_CopyFolder_Response
    {
        /// <summary>
        /// 0= Synchronous / 1= doing operation in a separate thread and returning right away
        /// </summary>
        public string asynchronous { get; set; }

        /// <summary>
        /// New Folder ID.
        /// </summary>
        [JsonProperty("new_folderkey")]
        public string NewFolderID { get; set; }
    }
    #endregion

    #region Folder/Move
    public class JSON_MoveFolder : Response<JSON_MoveFolder_Response>
    {
    }

    /// <summary>
    /// Only the asynchronous flag is read; IFile.Rename also returns this type, so a rename yields
    /// nothing else.
    /// </summary>
    public class JSON_MoveFolder_Response
    {
        /// <summary>
        ///  0= Synchronous / 1= doing operation in a separate thread and returning right away
        /// </summary>
        public string asynchronous { get; set; }
    }
    #endregion

    #region File/Copy
    public class JSON_CopyFile : Response<JSON_CopyFile_Response>
    {
    }

    /// <summary>
    /// The counts arrive as strings and are combined by FilesFailedToCopy.
    /// </summary>
    public class JSON_CopyFile_Response
    {
        /// <summary>
        /// 0= Synchronous / 1= doing operation in a separate thread and returning right away
        /// </summary>
        public string asynchronous { get; set; }

        /// <summary>
        /// Number of files skipped due conflict in the destination folder
        /// </summary>
        public string skipped_count { get; set; }

        /// <summary>
        /// Number of files that failed for another reasons than conflict.
        /// </summary>
        public string other_count { get; set; }

        public int FilesFailedToCopy
        {
            get
            {
                // Adds skipped and other failures, so "2" and "1" give 3. Convert.ToInt32 turns a
                // null field into 0 but throws FormatException on non-numeric text.
                return Convert.ToInt32(skipped_count) + Convert.ToInt32(other_count);
            }
        }

    }
    #endregion

    #region File/GetMetadata
    public class JSON_GetFileMetadata : Response<JSON_JSON_GetFileMetadata_Response>
    {
    }
    /// <summary>
    /// Holds one file's metadata under file_info.
    /// </summary>
    public class JSON_JSON_GetFileMetadata_Response
    {
        public JSON_FileMetadata file_info { get; set; }
        /// <summary>The one-time link that file/one_time_download returns.</summary>
        public string one_time_download { get; set; }
    }
    #endregion

    #region File/GetLinks
    public class JSON_GetFileLinks : Response<JSON_GetFileLinks_Response>
    {
    }
    /// <summary>
    /// One link entry per file, each tagged with its quickkey.
    /// </summary>
    public class JSON_GetFileLinks_Response
    {
        public List<JSON_GetFileLinks_Link> links { get; set; }
    }
    public class JSON_GetFileLinks_Link
    {
        public string quickkey { get; set; }
        public string view { get; set; }
        public string edit_error_message { get; set; }
        public string normal_download { get; set; }
        public string direct_download { get; set; }
        /// <summary>
        /// one_time is null when the reply has no one-time links.
        /// </summary>
        public One_Time one_time { get; set; }
    }

    /// <summary>
    /// Holds the one-time download and view links as text.
    /// </summary>
    public class One_Time
    {
        public string download { get; set; }
        public string view { get; set; }
    }

    #endregion

    #region JSON_NoResponse

    /// <summary>
    /// The shape for replies that carry only status: a message, a numeric error code and a result
    /// that must match a StatusJSONEnum member. IFile.ReplaceWith and IFiles.GetDownloadUrlAsZip
    /// return it.
    /// </summary>
    public class JSON_NoResponse : Response<JSON_NoResponse_Response> { }
    public class JSON_NoResponse_Response
    {
        /// <summary>
        /// Message
        /// </summary>
        [JsonProperty("message")]
        public string _ErrorMessage { get; set; }

        /// <summary>
        /// Error Code
        /// </summary>
        [JsonProperty("error")]
        public Int32 _ErrorCode { get; set; }

        /// <summary>
        /// Status
        /// </summary>
        [JsonProperty("result")]
        public Utilitiez.StatusJSONEnum _Status { get; set; }
    }
    #endregion

    #region RecycleBin/GetContent
    public class JSON_ListRecycleBin : Response<JSON_ListRecycleBin_Response>
    {
    }

    /// <summary>
    /// Lists the trash in chunks. The counts and paging fields are strings, and unlike
    /// JSON_ListFolder_Folder_Content there is no HasMore helper, so callers compare more_chunks
    /// themselves.
    /// </summary>
    public class JSON_ListRecycleBin_Response
    {
        public string name { get; set; }
        public string folder_count { get; set; }
        public string file_count { get; set; }
        public string chunk_size { get; set; }
        /// <summary>
        /// File/Folder
        /// </summary>
        [JsonProperty("content_type")]
        public Utilitiez.FilesFoldersEnum FilesOrFolders { get; set; }

        public string chunk_number { get; set; }
        /// <summary>
        /// Trash folders and files reuse the shared metadata shapes; either list is null when its
        /// key is absent.
        /// </summary>
        [JsonProperty("folders")]
        public List<JSON_FolderMetadata> FoldersList { get; set; }

        [JsonProperty("files")]
        public List<JSON_FileMetadata> FilesList { get; set; }

        public string more_chunks { get; set; }
        public string asynchronous { get; set; }
        public string revision { get; set; }
    }
    #endregion
}
