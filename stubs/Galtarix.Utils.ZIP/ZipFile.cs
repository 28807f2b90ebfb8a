// Stand-in for the maker's zip utility (Galtarix.Utils.ZIP), which no file of the suite holds: a zip archive opened
// from a file, unpacked into a folder, over System.IO.Compression.
namespace Galtarix.Utils.ZIP
{
    using System;
    using System.IO;
    using System.IO.Compression;

    public class ZipFile : IDisposable
    {
        private readonly ZipArchive archive;

        public ZipFile(string fileName)
        {
            archive = System.IO.Compression.ZipFile.OpenRead(fileName);
        }

        /// <summary>Unpacks every entry into the folder; existing files are replaced when overwrite is set.</summary>
        public void ExtractAll(string targetPath, bool overwrite)
        {
            foreach (ZipArchiveEntry entry in archive.Entries)
            {
                string target = Path.GetFullPath(Path.Combine(targetPath, entry.FullName));
                if (entry.FullName.EndsWith("/", StringComparison.Ordinal))
                {
                    Directory.CreateDirectory(target);
                    continue;
                }
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                if (File.Exists(target) && !overwrite) continue;
                entry.ExtractToFile(target, overwrite);
            }
        }

        public void Dispose() => archive.Dispose();
    }
}
