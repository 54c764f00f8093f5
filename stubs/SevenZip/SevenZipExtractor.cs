// Stand-in for SevenZipSharp's extractor (SevenZip namespace): reads the archive through the NuGet package SharpCompress instead of the native 7z library.
using System;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using SharpCompress.Archives;

namespace SevenZip
{
    /// <summary>One entry of an archive. FileName uses the platform's directory separator and has no trailing separator.</summary>
    public struct ArchiveFileInfo
    {
        public int Index { get; set; }
        public string FileName { get; set; }
        public DateTime CreationTime { get; set; }
        public DateTime LastWriteTime { get; set; }
        public DateTime LastAccessTime { get; set; }
        public ulong Size { get; set; }
        public bool IsDirectory { get; set; }
    }

    public class FileInfoEventArgs : EventArgs
    {
        public FileInfoEventArgs(ArchiveFileInfo fileInfo) { FileInfo = fileInfo; }
        public ArchiveFileInfo FileInfo { get; private set; }
    }

    /// <summary>
    /// Unlike SevenZipSharp's SevenZipExtractor, this class does not implement IDisposable, so it
    /// has no Dispose to call.
    /// </summary>
    public class SevenZipExtractor
    {
        readonly IArchive archive;
        readonly IArchiveEntry[] entries;
        ReadOnlyCollection<ArchiveFileInfo> data;

        public event EventHandler<FileInfoEventArgs> FileExtractionStarted;

        public SevenZipExtractor(string archiveFullName)
        {
            archive = ArchiveFactory.Open(archiveFullName);
            entries = archive.Entries.ToArray();
        }

        public ReadOnlyCollection<ArchiveFileInfo> ArchiveFileData
        {
            get
            {
                if (data == null)
                    data = entries.Select((e, i) => new ArchiveFileInfo
                    {
                        Index = i,
                        FileName = (e.Key ?? "").Replace('\\', '/').TrimEnd('/').Replace('/', Path.DirectorySeparatorChar),
                        IsDirectory = e.IsDirectory,
                        Size = (ulong)Math.Max(0, e.Size),
                        CreationTime = e.CreatedTime ?? DateTime.MinValue,
                        LastWriteTime = e.LastModifiedTime ?? DateTime.MinValue,
                        LastAccessTime = e.LastAccessedTime ?? DateTime.MinValue,
                    }).ToList().AsReadOnly();
                return data;
            }
        }

        /// <summary>Writes the entry at <paramref name="index"/> into <paramref name="stream"/>.</summary>
        public void ExtractFile(int index, Stream stream)
        {
            var info = ArchiveFileData[index];
            FileExtractionStarted?.Invoke(this, new FileInfoEventArgs(info));
            if (!info.IsDirectory) entries[index].WriteTo(stream);
        }
    }
}
