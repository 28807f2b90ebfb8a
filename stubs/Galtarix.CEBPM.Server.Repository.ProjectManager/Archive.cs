// Stand-in for the server's archive library (Galtarix.Utils.Archive): zip archives of project
// folders and training sets over System.IO.Compression, with progress and unreadable-file events.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;

namespace Galtarix.Utils.Archive
{
    public class ProgressChangedEventArgs : EventArgs
    {
        public ProgressChangedEventArgs(int progressPercentage, bool cancel)
        {
            ProgressPercentage = progressPercentage;
            Cancel = cancel;
        }

        public int ProgressPercentage { get; }

        public bool Cancel { get; set; }
    }

    /// <summary>
    /// A file that could not be read; Cancel stops the archive, else the file is left out.
    /// </summary>
    public class FilenameEventArgs : EventArgs
    {
        public FilenameEventArgs(string filename)
        {
            Filename = filename;
        }

        public string Filename { get; }

        public bool Cancel { get; set; }
    }

    public class ArchiverException : Exception
    {
        public ArchiverException(string message, Exception innerException) : base(message, innerException) { }
    }

    public interface IZipArchiver
    {
        event EventHandler<FilenameEventArgs> FileNotReadableEvent;

        event EventHandler<ProgressChangedEventArgs> ProgressChangedEvent;

        void CompressFiles(string zipFileName, IList<string> files, string baseFolder);

        void DecompressArchive(string zipFilename, string targetFolder, bool overwrite);
    }

    public static class ArchiverFactory
    {
        public static IZipArchiver Create() => new ZipArchiver();
    }

    internal class ZipArchiver : IZipArchiver
    {
        public event EventHandler<FilenameEventArgs> FileNotReadableEvent;

        public event EventHandler<ProgressChangedEventArgs> ProgressChangedEvent;

        /// <summary>
        /// Each file goes in under its path relative to the base folder; a path that is no file (a
        /// folder, or one that does not exist) goes in as an empty folder.
        /// </summary>
        public void CompressFiles(string zipFileName, IList<string> files, string baseFolder)
        {
            File.Delete(zipFileName);
            using (ZipArchive archive = ZipFile.Open(zipFileName, ZipArchiveMode.Create))
            {
                for (int i = 0; i < files.Count; i++)
                {
                    string entryName = Relative(files[i], baseFolder);
                    if (!File.Exists(files[i]))
                    {
                        archive.CreateEntry(entryName.TrimEnd('/') + "/");
                    }
                    else
                    {
                        try
                        {
                            archive.CreateEntryFromFile(files[i], entryName);
                        }
                        catch (IOException e)
                        {
                            var args = new FilenameEventArgs(files[i]);
                            FileNotReadableEvent?.Invoke(this, args);
                            if (args.Cancel)
                                throw new ArchiverException("Could not read " + files[i], e);
                        }
                    }
                    if (Report((i + 1) * 100 / files.Count))
                        throw new OperationCanceledException();
                }
            }
        }

        public void DecompressArchive(string zipFilename, string targetFolder, bool overwrite)
        {
            if (!Directory.Exists(targetFolder))
                throw new ArgumentException("The folder " + targetFolder + " does not exist.", nameof(targetFolder));
            try
            {
                using (ZipArchive archive = ZipFile.OpenRead(zipFilename))
                {
                    for (int i = 0; i < archive.Entries.Count; i++)
                    {
                        ZipArchiveEntry entry = archive.Entries[i];
                        string target = Path.Combine(targetFolder, entry.FullName);
                        if (entry.FullName.EndsWith("/"))
                            Directory.CreateDirectory(target);
                        else
                        {
                            Directory.CreateDirectory(Path.GetDirectoryName(target));
                            entry.ExtractToFile(target, overwrite);
                        }
                        if (Report((i + 1) * 100 / archive.Entries.Count))
                            throw new OperationCanceledException();
                    }
                }
            }
            catch (InvalidDataException e)
            {
                throw new ArchiverException("The archive " + zipFilename + " is broken.", e);
            }
        }

        private bool Report(int percent)
        {
            var args = new ProgressChangedEventArgs(percent, false);
            ProgressChangedEvent?.Invoke(this, args);
            return args.Cancel;
        }

        private static string Relative(string path, string baseFolder)
        {
            string full = Path.GetFullPath(path);
            string root = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
            return (full.StartsWith(root) ? full.Substring(root.Length) : Path.GetFileName(full)).Replace(Path.DirectorySeparatorChar, '/');
        }
    }
}
