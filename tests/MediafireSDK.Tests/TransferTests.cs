/*
 * Tests links, uploads, downloads, zip archives and web upload, checking results through plain
 * HTTP and through the bytes stored on the account. Each test instance gets its own temporary
 * directory, created in the constructor and deleted with its contents in Dispose, which xUnit
 * calls after each test. Download tests hook ProgressLog reports to check when a file is written
 * and to cancel midway.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using Xunit;
using static MediafireSDK.Utilitiez;

namespace MediafireSDK.Tests
{
    /// <summary>Links, uploads, downloads, zip and web upload.</summary>
    [Collection("StandIn")]
    public class TransferTests : IDisposable
    {
        readonly StandIn standIn;
        /// <summary>
        /// The GUID in the name keeps the directories of different test instances apart.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "mfsdk-" + Guid.NewGuid().ToString("N"));
        public TransferTests(StandIn standIn) { this.standIn = standIn; Directory.CreateDirectory(dir); }
        public void Dispose() => Directory.Delete(dir, true);

        [Fact]
        public async Task FileLinksServeTheBytesAndTheOneTimeLinkOnlyOnce()
        {
            var (client, account) = await standIn.SignIn();
            var file = account.AddFile("song.mp3", StandIn.Bytes("la la la"));
            var link = (await client.Share.GetFileLinks(file.Key)).response.links.Single();
            // A default link request returns no one_time link; only LinkTypeEnum.one_time asks for
            // one.
            Assert.Null(link.one_time);
            string once = (await client.Share.GetFileLinks(file.Key, LinkTypeEnum.one_time)).response.links.Single().one_time.download;
            using (var http = new HttpClient())
            {
                Assert.Equal(file.Data, await http.GetByteArrayAsync(link.direct_download));
                Assert.Equal(file.Data, await http.GetByteArrayAsync(once));
                // The one-time URL serves the bytes on its first fetch and fails on the second.
                Assert.False((await http.GetAsync(once)).IsSuccessStatusCode);
            }
            Assert.Equal("song.mp3", (await client.Share.GetFileOneTimeUseUrl(file.Key, true, TimeSpan.FromMinutes(5))).response.file_info.name);
            // Both the one_time link request and GetFileOneTimeUseUrl count here, giving 2.
            Assert.Equal("2", (await client.Account.SpaceQuota()).response.one_time_keys_today);
        }

        [Fact]
        public async Task UploadsFromPathBytesStreamAndTextThenUpdates()
        {
            var (client, account) = await standIn.SignIn();
            var target = account.AddFolder("Up");
            var folder = client.Data.Folder(target.Key);
            string path = Path.Combine(dir, "local.txt");
            File.WriteAllText(path, "from disk");
            var log = new ProgressLog();

            // The first upload passes IfAlreadyExist.keep and a progress log, whose reports must
            // include a finished one with the success text.
            var up = (await folder.Upload(path, UploadTypes.FilePath, null, IfAlreadyExist.keep, log)).response.doupload.key;
            Assert.Equal("from disk", StandIn.Text(account.File(up)));
            Assert.Equal(target.Key, account.File(up).FolderKey);
            Assert.Contains(log.Reports, r => r.Finished && r.TextStatus == "Upload completed successfully");
            var again = (await folder.Upload(path, UploadTypes.FilePath)).response.doupload.key;
            // Uploading the same path again stores a second file named local(1).txt instead of
            // replacing the first.
            Assert.Equal("local(1).txt", account.File(again).Name);

            // For byte and string uploads the third argument supplies the stored name, since there
            // is no path to take it from.
            var bytes = (await folder.Upload(StandIn.Bytes("raw bytes"), UploadTypes.BytesArry, "b.bin")).response.doupload.key;
            Assert.Equal("raw bytes", StandIn.Text(account.File(bytes)));
            var text = (await folder.Upload("just text", UploadTypes.String, "t.txt")).response.doupload.key;
            Assert.Equal("just text", StandIn.Text(account.File(text)));
            // UploadLarge and UploadResumable read from a stream and must store the same bytes as
            // a plain upload.
            var large = (await folder.UploadLarge(new MemoryStream(StandIn.Bytes("large one")), UploadTypes.Stream, "l.bin")).response.doupload.key;
            Assert.Equal("large one", StandIn.Text(account.File(large)));
            var resumable = (await folder.UploadResumable(new MemoryStream(StandIn.Bytes("resumed")), UploadTypes.Stream, "r.bin")).response.doupload.key;
            Assert.Equal("resumed", StandIn.Text(account.File(resumable)));

            // Update replaces the content under the existing key and keeps the name b.bin.
            await client.Data.File(bytes).Update(StandIn.Bytes("new content"), UploadTypes.BytesArry, "b.bin");
            Assert.Equal("new content", StandIn.Text(account.File(bytes)));
            Assert.Equal("b.bin", account.File(bytes).Name);
        }

        [Fact]
        public async Task DownloadsAFileReportingSuccessOnlyOnceItIsWritten()
        {
            var (client, account) = await standIn.SignIn();
            // 50000 bytes cycling through 0 to 255, so a truncated or shifted copy would not
            // compare equal.
            var file = account.AddFile("data.bin", Enumerable.Range(0, 50000).Select(i => (byte)i).ToArray());
            string saved = Path.Combine(dir, "copy.bin");
            var log = new ProgressLog();
            bool writtenWhenReported = false;
            // At the moment the success text is reported, the handler checks that the file already
            // exists at full length; this proves the report follows the write.
            log.OnReport = r => { if (r.TextStatus?.Contains("Downloaded successfully") == true) writtenWhenReported = File.Exists(saved) && new FileInfo(saved).Length == 50000; };

            await client.Data.File(file.Key).Download(dir, "copy.bin", log);
            Assert.Equal(file.Data, File.ReadAllBytes(saved));
            Assert.True(writtenWhenReported);
            Assert.Equal(1, file.Downloads);

            await client.Data.File(file.Key).DownloadLarge(dir, "large.bin");
            Assert.Equal(file.Data, File.ReadAllBytes(Path.Combine(dir, "large.bin")));
            using (var stream = await client.Data.File(file.Key).DownloadAsStream())
            using (var ms = new MemoryStream()) { stream.CopyTo(ms); Assert.Equal(file.Data, ms.ToArray()); }

            using (var cts = new CancellationTokenSource())
            {
                // Cancelled when the last byte is in: the download ends as a cancellation, not as an error.
                var cancelled = new ProgressLog { OnReport = r => { if (r.ProgressPercentage == 100) cts.Cancel(); } };
                await client.Data.File(file.Key).Download(dir, "late.bin", cancelled, cts.Token);
                // No late.bin is left behind, so output from a cancelled download is not kept.
                Assert.False(File.Exists(Path.Combine(dir, "late.bin")));
            }

            file.Trashed = true;
            // Once the file is flagged as trashed, a download attempt throws MediafireException.
            await Assert.ThrowsAsync<MediafireException>(() => client.Data.File(file.Key).Download(dir, "gone.bin"));
        }

        [Fact]
        public async Task DownloadsFilesAndFoldersAsZip()
        {
            var (client, account) = await standIn.SignIn();
            var pics = account.AddFolder("Pics");
            account.AddFile("cat.png", StandIn.Bytes("cat"), pics.Key);
            account.AddFile("dog.png", StandIn.Bytes("dog"), account.AddFolder("More", pics.Key).Key);
            var note = account.AddFile("note.txt", StandIn.Bytes("note"));

            await client.Data.Files(new[] { note.Key }).DownloadAsZip(dir, "files.zip");
            // A file zip places note.txt at the archive root, with no folder in the entry path.
            Assert.Equal(new Dictionary<string, string> { { "note.txt", "note" } }, Entries(Path.Combine(dir, "files.zip")));
            await client.Data.Folders(new[] { pics.Key }).DownloadAsZip(dir, "folder.zip");
            // A folder zip keeps the folder name and its subfolders in entry paths, so the nested
            // dog.png appears as Pics/More/dog.png.
            Assert.Equal(new Dictionary<string, string> { { "Pics/cat.png", "cat" }, { "Pics/More/dog.png", "dog" } }, Entries(Path.Combine(dir, "folder.zip")));
        }

        /// <summary>
        /// Reads every archive entry into a map from its full path to its text, which tests compare
        /// with the expected contents.
        /// </summary>
        static Dictionary<string, string> Entries(string zip)
        {
            using (var archive = ZipFile.OpenRead(zip))
                return archive.Entries.ToDictionary(e => e.FullName, e => new StreamReader(e.Open()).ReadToEnd());
        }

        [Fact]
        public async Task WebUploadFetchesTheUrlIntoTheFolder()
        {
            var (client, account) = await standIn.SignIn();
            var source = account.AddFile("source.txt", StandIn.Bytes("fetched from the web"));
            var inbox = account.AddFolder("Inbox");
            string url = (await client.Share.GetFileLinks(source.Key, LinkTypeEnum.direct_download)).response.links.Single().direct_download;

            // Only a job id comes back, yet the stored file is checked right after with no
            // waiting.
            Assert.False(string.IsNullOrEmpty((await client.Data.Folder(inbox.Key).UploadRemotly(url, "web.txt")).response.JobID));
            // The reply holds no file key, so the upload is looked up by its name web.txt.
            var stored = account.FindFile("web.txt");
            Assert.Equal(inbox.Key, stored.FolderKey);
            Assert.Equal("fetched from the web", StandIn.Text(stored));
        }
    }
}
