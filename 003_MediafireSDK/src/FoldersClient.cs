/*
 * Applies move, copy, delete, trash and zip-download operations to one fixed set of folder IDs
 * given at construction. Each method builds a new MClient from the shared credentials and
 * connection settings in Basic and forwards to its Data client. The folder operations get the IDs
 * joined into one comma-separated string, while the zip methods pass the array unchanged to Files.
 */
using MediafireSDK.JSON;
using static MediafireSDK.Utilitiez;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace MediafireSDK
{
    public class FoldersClient : IFolders
    {
        /// <summary>
        /// Stored as given, with no check; a null array makes string.Join throw
        /// ArgumentNullException in the folder methods.
        /// </summary>
        private string[] FoldersID { get; set; }

        public FoldersClient(string[] FoldersID) => this.FoldersID = FoldersID;

        public async Task<JSON_MoveFolder> Move(string DestinationFolderID)
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            // IDs {"a1","b2"} reach Folder as "a1,b2", so every ID in the set goes into one Folder
            // call.
            return await clint.Data.Folder(string.Join(",", FoldersID)).Move(DestinationFolderID);
        }

        public async Task<JSON_CopyFolder> Copy(string DestinationFolderID)
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            return await clint.Data.Folder(string.Join(",", FoldersID)).Copy(DestinationFolderID);
        }

        public async Task<JSON_MoveFolder> Delete()
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            return await clint.Data.Folder(string.Join(",", FoldersID)).Delete();
        }

        public async Task<JSON_CopyFolder> Trash()
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            return await clint.Data.Folder(string.Join(",", FoldersID)).Trash();
        }

        public async Task DownloadAsZip(string ZipSaveDir, string ZipFileName, IProgress<ReportStatus> ReportCls = null, CancellationToken token = default(CancellationToken))
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            // Files receives the raw array rather than the joined string used by the folder
            // methods.
            await clint.Data.Files(FoldersID).DownloadAsZip(ZipSaveDir, ZipFileName, ReportCls, token);
        }

        public async Task<JSON_NoResponse> GetDownloadUrlAsZip()
        {
            MClient clint = new MClient(Basic.authToken, Basic.Email, Basic.Password, Basic.ConnectionSetting);
            return await clint.Data.Files(FoldersID).GetDownloadUrlAsZip();
        }
    }
}
