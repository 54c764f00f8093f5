/*
 * Exposes the client's four API areas as read-only properties: account, data, recycle bin and
 * sharing.
 */
namespace MediafireSDK
{
    /// <summary>
    /// MediafireSDK Client Interface.
    /// </summary>
    public interface IClient
    {
        IAccount Account { get; }

        IData Data { get; }

        IRecycleBin RecycleBin { get; }

        IShare Share { get; }
    }
}
