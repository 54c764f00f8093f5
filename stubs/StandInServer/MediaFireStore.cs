// Stand-in for the MediaFire cloud's stored data, as the MediaFire API stand-in (MediaFireService.cs)
// keeps it in memory: accounts with password, session and action tokens, folders and files with their
// bytes, privacy and trash state, one-time links and the figures the quota is computed from.
// Tests use its public members to add accounts, folders and files and to read what was stored.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;

namespace StandInServer
{
    public class MfFolder
    {
        public string Key, Name, ParentKey = "", Privacy = "private", Description = "";
        public DateTime Created = DateTime.UtcNow;
        public bool Trashed;
    }

    public class MfFile
    {
        public string Key, Name, FolderKey = "", Privacy = "private", Description = "", Artwork;
        public byte[] Data = new byte[0];
        public DateTime Created = DateTime.UtcNow;
        public bool Trashed;
        public long Downloads, Views;
        public string Hash { get { using (var sha = SHA256.Create()) return string.Concat(sha.ComputeHash(Data).Select(b => b.ToString("x2"))); } }
    }

    public class MfAccount
    {
        public string Email, Password, FirstName = "", LastName = "";
        public long StorageBase = 10L << 30, StorageBonus, BandwidthLimit = 100L << 30, BandwidthUsed, StreamingLimit = 10L << 30, StreamingToday;
        public int OneTimeKeysLimit = 100, OneTimeKeysToday;
        /// <summary>One lock for the whole store, taken by the service while it handles a request.</summary>
        public static readonly object Gate = new object();
        public readonly List<MfFolder> Folders = new List<MfFolder>();
        public readonly List<MfFile> Files = new List<MfFile>();
        public long StorageLimit => StorageBase + StorageBonus;
        public long StorageUsed => Files.Sum(f => (long)f.Data.Length);

        public MfFolder AddFolder(string name, string parentKey = "", string privacy = "private")
        {
            var f = new MfFolder { Key = MfKeys.New(13), Name = name, ParentKey = parentKey ?? "", Privacy = privacy };
            lock (Gate) Folders.Add(f);
            return f;
        }

        public MfFile AddFile(string name, byte[] data, string folderKey = "", string privacy = "private")
        {
            var f = new MfFile { Key = MfKeys.New(15), Name = name, Data = data, FolderKey = folderKey ?? "", Privacy = privacy };
            lock (Gate) Files.Add(f);
            return f;
        }

        public MfFile FindFile(string name) { lock (Gate) return Files.FirstOrDefault(f => f.Name == name); }
        public MfFolder FindFolder(string name) { lock (Gate) return Folders.FirstOrDefault(f => f.Name == name); }
        public MfFolder Folder(string key) => Folders.FirstOrDefault(f => f.Key == key);
        public MfFile File(string key) => Files.FirstOrDefault(f => f.Key == key);

        /// <summary>The folder and all folders below it.</summary>
        public IEnumerable<MfFolder> Tree(string key)
        {
            foreach (var sub in Folders.Where(f => f.ParentKey == key).ToList())
            {
                yield return sub;
                foreach (var d in Tree(sub.Key)) yield return d;
            }
        }

        /// <summary>In the trash itself or inside a trashed folder.</summary>
        public bool InTrash(string folderKey)
        {
            for (var f = Folder(folderKey); f != null; f = Folder(f.ParentKey)) if (f.Trashed) return true;
            return false;
        }
        public bool InTrash(MfFile f) => f.Trashed || InTrash(f.FolderKey);
    }

    static class MfKeys
    {
        static readonly Random rnd = new Random();
        public static string New(int length)
        {
            const string chars = "abcdefghijklmnopqrstuvwxyz0123456789";
            lock (rnd) return new string(Enumerable.Range(0, length).Select(_ => chars[rnd.Next(chars.Length)]).ToArray());
        }
    }

    /// <summary>Writes a zip archive of the given entries.</summary>
    static class MfZip
    {
        public static byte[] Write(IEnumerable<KeyValuePair<string, byte[]>> entries)
        {
            var ms = new MemoryStream();
            using (var zip = new System.IO.Compression.ZipArchive(ms, System.IO.Compression.ZipArchiveMode.Create, true))
                foreach (var e in entries)
                    using (var s = zip.CreateEntry(e.Key).Open()) s.Write(e.Value, 0, e.Value.Length);
            return ms.ToArray();
        }
    }
}
