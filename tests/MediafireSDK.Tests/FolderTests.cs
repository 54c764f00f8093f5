/*
 * Tests folder and file operations by calling the client and then reading the resulting state
 * straight from the MfAccount, so each check covers what the server stored and not only what it
 * replied. Each test signs in a fresh account, so seeded folders and files never mix between tests
 * on the shared server. The tests cover listing and paging, folder and file changes, the recycle
 * bin, privacy and search in turn.
 */
using System.Linq;
using System.Threading.Tasks;
using Xunit;
using static MediafireSDK.Utilitiez;

namespace MediafireSDK.Tests
{
    /// <summary>Listing, folder and file jobs, the recycle bin, privacy and search.</summary>
    [Collection("StandIn")]
    public class FolderTests
    {
        readonly StandIn standIn;
        public FolderTests(StandIn standIn) => this.standIn = standIn;

        [Fact]
        public async Task ListsFoldersAndFilesPageByPage()
        {
            var (client, account) = await standIn.SignIn();
            var top = account.AddFolder("Top");
            foreach (var n in new[] { "c", "a", "b" }) account.AddFolder(n, top.Key);
            foreach (var n in new[] { "y.txt", "x.png", "z.txt" }) account.AddFile(n, new byte[1], top.Key);

            // Folders come back sorted by name, not in insertion order (c, a, b). With Limit 2,
            // Offset 1 yields a and b and Offset 2 yields only c, so Offset acts as a page number
            // counted from 1. HasMore is true only while later items remain.
            var first = (await client.Data.Folder(top.Key).ListFolders(Limit: 2, Offset: 1)).response.folder_content;
            Assert.Equal(new[] { "a", "b" }, first.FoldersList.Select(f => f.name));
            Assert.True(first.HasMore);
            var second = (await client.Data.Folder(top.Key).ListFolders(Limit: 2, Offset: 2)).response.folder_content;
            Assert.Equal("c", second.FoldersList.Single().name);
            Assert.False(second.HasMore);

            // The first argument is the filter and null leaves it unset; name descending gives z,
            // y, x.
            var files = (await client.Data.Folder(top.Key).ListFiles(null, FilesOrderByEnum.name, SortEnum.desc)).response.folder_content;
            Assert.Equal(new[] { "z.txt", "y.txt", "x.png" }, files.FilesList.Select(f => f.name));
            // Only x.png is expected back from the image filter, with filetype image.
            var images = (await client.Data.Folder(top.Key).ListFiles(FilesFilterEnum.image)).response.folder_content.FilesList;
            Assert.Equal(FilesFilterEnum.image, images.Single().filetype);
            // The root listing holds just Top, so child folders are not listed from above.
            Assert.Equal("Top", (await client.Data.Root().ListFolders()).response.folder_content.FoldersList.Single().name);
        }

        [Fact]
        public async Task CreatesRenamesCopiesMovesTrashesAndDeletesFolders()
        {
            var (client, account) = await standIn.SignIn();
            var alpha = (await client.Data.Folder("").Create("Alpha", true)).response.FolderID;
            var beta = (await client.Data.Folder("").Create("Beta", true)).response.FolderID;
            // With false as the second argument, creating a name that already exists in the folder
            // throws.
            await Assert.ThrowsAsync<MediafireException>(() => client.Data.Folder("").Create("Beta", false));
            account.AddFile("in.txt", StandIn.Bytes("x"), alpha);

            await client.Data.Folder(alpha).Rename("Gamma");
            Assert.Equal("Gamma", account.Folder(alpha).Name);
            // Exists ignores case: the folder renamed Gamma is found as gamma.
            Assert.True(await client.Data.Folder("").Exists("gamma"));
            Assert.False(await client.Data.Folder("").Exists("Delta"));

            // Copy returns the new folder's key; the copy lands under beta and carries its own
            // copy of in.txt.
            var copy = (await client.Data.Folder(alpha).Copy(beta)).response.NewFolderID;
            Assert.Equal(beta, account.Folder(copy).ParentKey);
            Assert.Contains(account.Files, f => f.FolderKey == copy && f.Name == "in.txt");

            // Folders takes a collection of keys for batch jobs; the single-folder Move then takes
            // alpha back under the root via RootID.
            await client.Data.Folders(new[] { alpha }).Move(beta);
            Assert.Equal(beta, account.Folder(alpha).ParentKey);
            await client.Data.Folder(alpha).Move(client.Data.Root().RootID);
            Assert.Equal("", account.Folder(alpha).ParentKey);

            // Trash only flags the folder. Emptying the bin then removes the folder and every file
            // that was inside it.
            await client.Data.Folder(copy).Trash();
            Assert.True(account.Folder(copy).Trashed);
            var bin = (await client.RecycleBin.ListFolders()).response;
            Assert.Equal(copy, bin.FoldersList.Single().FolderID);
            Assert.True(await client.RecycleBin.Empty());
            Assert.Null(account.Folder(copy));
            Assert.DoesNotContain(account.Files, f => f.FolderKey == copy);

            await client.Data.Folder(beta).Delete();
            Assert.Null(account.Folder(beta));
        }

        [Fact]
        public async Task RenamesCopiesMovesTrashesAndDeletesFiles()
        {
            var (client, account) = await standIn.SignIn();
            var dest = account.AddFolder("Dest");
            var a = account.AddFile("a.txt", StandIn.Bytes("aaa"));
            var b = account.AddFile("b.txt", StandIn.Bytes("bbb"));

            await client.Data.File(a.Key).Rename("first.txt");
            Assert.Equal("first.txt", a.Name);
            var copied = (await client.Data.Files(new[] { a.Key, b.Key }).Copy(dest.Key)).response;
            Assert.Equal(0, copied.FilesFailedToCopy);
            Assert.Equal(2, account.Files.Count(f => f.FolderKey == dest.Key));
            // Copying b into dest again, where its copy already sits, counts as one failure
            // instead of throwing.
            Assert.Equal(1, (await client.Data.File(b.Key).Copy(dest.Key)).response.FilesFailedToCopy);
            // File(b).ReplaceWith(a.Key) writes b's content into a, so bytes flow from the called
            // file onto the argument, and a keeps its key.
            await client.Data.File(b.Key).ReplaceWith(a.Key);
            Assert.Equal("bbb", StandIn.Text(a));

            await client.Data.File(b.Key).Trash();
            Assert.Equal(b.Key, (await client.RecycleBin.ListFiles()).response.FilesList.Single().FileID);
            var other = account.AddFolder("Other");
            await client.Data.Files(new[] { a.Key }).Move(other.Key);
            Assert.Equal(other.Key, a.FolderKey);
            await client.Data.File(a.Key).Delete();
            Assert.Null(account.File(a.Key));
        }

        [Fact]
        public async Task PrivacyChangesShowInPublicListings()
        {
            var (client, account) = await standIn.SignIn();
            var shared = account.AddFolder("Shared");
            var inside = account.AddFile("inside.txt", new byte[1], shared.Key);
            var loose = account.AddFile("loose.txt", new byte[1]);
            // Nothing is public yet, so the public folder listing of the root starts empty.
            Assert.Empty((await client.Share.ListPublicFolders("")).response.folder_content.FoldersList);

            await client.Share.ChangeFolderPrivacy(shared.Key, PrivacyEnum.@public);
            await client.Share.ChangeFilePrivacy(loose.Key, PrivacyEnum.@public);
            // Making the folder public also marks the file already inside it as public.
            Assert.Equal("public", inside.Privacy);
            Assert.Equal("Shared", (await client.Share.ListPublicFolders("")).response.folder_content.FoldersList.Single().name);
            Assert.Equal(inside.Key, (await client.Share.ListPublicFiles(shared.Key)).response.folder_content.FilesList.Single().FileID);
            // The root's public files hold only loose.txt, not inside.txt, so this listing is not
            // recursive.
            Assert.Equal(loose.Key, (await client.Data.Root().ListPublicFiles()).response.folder_content.FilesList.Single().FileID);

            await client.Share.ChangeFilePrivacy(loose.Key, PrivacyEnum.@private);
            Assert.Equal(loose.Key, (await client.Data.Root().ListPrivateFiles()).response.folder_content.FilesList.Single().FileID);
        }

        [Fact]
        public async Task SearchFindsFilesAndFolders()
        {
            var (client, account) = await standIn.SignIn();
            var reports = account.AddFolder("Reports");
            account.AddFile("report-2024.txt", new byte[1], reports.Key);
            account.AddFile("holiday.png", new byte[1]);
            // This file is trashed, so a plain search leaves it out and only IncludeTrash brings
            // it in.
            account.AddFile("old report.txt", new byte[1]).Trashed = true;

            // Matching ignores case and spans the whole tree: REPORT finds the Reports folder and
            // report-2024.txt, which sits inside it.
            var all = (await client.Data.Root().Search("REPORT")).response;
            Assert.Equal("Reports", all.FoldersList.Single().name);
            Assert.Equal("report-2024.txt", all.FilesList.Single().name);
            var withTrash = (await client.Data.Folder("").Search("report", IncludeTrash: true)).response;
            Assert.Equal(2, withTrash.FilesList.Count);
        }
    }
}
