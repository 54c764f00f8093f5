/*
 * Declares asynchronous recycle-bin operations: emptying it, and listing its files or folders as
 * JSON results.
 */
using MediafireSDK.JSON;
using System.Threading.Tasks;

namespace MediafireSDK
{
    public interface IRecycleBin
    {
        Task<bool> Empty();
        /// <summary>
        /// Offset starts at 1 here, like the other listing methods.
        /// </summary>
        Task<JSON_ListRecycleBin> ListFiles(bool GetCountersOnly = false, int Offset = 1);
        Task<JSON_ListRecycleBin> ListFolders(bool GetCountersOnly = false, int Offset = 1);
    }
}
