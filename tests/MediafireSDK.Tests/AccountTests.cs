/*
 * Tests sign-in and account calls against a server seeded through the MfAccount that
 * StandIn.SignIn returns. They check that user info, quota and root metadata match the bytes added
 * straight to that account. They also check that server errors come back as MediafireException
 * with the error code the test expects.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using Xunit;
using static MediafireSDK.Utilitiez;

namespace MediafireSDK.Tests
{
    /// <summary>Sign-in, account figures and the error paths every call rests on.</summary>
    [Collection("StandIn")]
    public class AccountTests
    {
        readonly StandIn standIn;
        public AccountTests(StandIn standIn) => this.standIn = standIn;

        [Fact]
        public async Task SignInShowsAccountInfoAndQuotaFromWhatIsStored()
        {
            var (client, account) = await standIn.SignIn();
            var docs = account.AddFolder("Docs");
            account.AddFile("a.txt", new byte[700], docs.Key);
            account.AddFile("b.txt", new byte[300]);

            var info = (await client.Account.UserInfo()).response.user_info;
            Assert.Equal(account.Email, info.email);
            Assert.Equal("Ann Lee", info.display_name);
            // The 700-byte file inside Docs plus the 300-byte file at the root give 1000, so usage
            // counts files in subfolders too; the figure arrives as a string.
            Assert.Equal("1000", info.used_storage_size);
            Assert.False(info.StorageOverQuota);

            var quota = (await client.Account.SpaceQuota()).response;
            Assert.Equal("1000", quota.storage_used);
            Assert.Equal(account.StorageLimit.ToString(), quota.storage_limit);

            // The empty key addresses the root; total_files of 2 includes a.txt inside Docs, while
            // total_folders is 1.
            var root = (await client.Data.Folder(string.Empty).Metadata()).response.folder_info;
            Assert.Equal(2, root.total_files);
            Assert.Equal(1, root.total_folders);
            Assert.Equal(1000, root.total_size);
        }

        [Fact]
        public async Task ErrorsComeBackAsMediafireException()
        {
            var (client, account) = await standIn.SignIn();
            // Get10MinToken is static and needs no client, so the wrong password fails before any
            // session exists and is expected to give 107.
            var wrong = await Assert.ThrowsAsync<MediafireException>(() => Authentication.Get10MinToken(account.Email, "not-it"));
            Assert.Equal(107, wrong.ErrorCode);

            // A two-character term is expected to be rejected with 129 rather than return an empty
            // result.
            var shortTerm = await Assert.ThrowsAsync<MediafireException>(() => client.Data.Root().Search("ab"));
            Assert.Equal(129, shortTerm.ErrorCode);

            var unknown = await Assert.ThrowsAsync<MediafireException>(() => client.Data.Folder("nosuchfolder1").ListFiles());
            Assert.Equal(112, unknown.ErrorCode);
            Assert.Contains("nosuchfolder1", unknown.Message);
            await Assert.ThrowsAsync<MediafireException>(() => client.Data.File("nosuchfile12345").Rename("x.txt"));
        }
    }
}
