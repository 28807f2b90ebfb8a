/*
 * Builds and reads zip archives with two libraries. System.IO.Compression's ZipArchive handles
 * plain archives, and SharpZipLib's ZipOutputStream and FastZip handle archives where a password
 * may be set. ZipItem lists are dispatched by kind to the file, folder or stream adders, which
 * name entries by joining the folder inside the zip and the file name with Path.Combine. Stream
 * copies go through StreamOperations.CopyStream, and both UnzipDirectory overloads remove an
 * output folder they created when extraction fails.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using FastZip = ICSharpCode.SharpZipLib.Zip.FastZip;
using ZipEntry = ICSharpCode.SharpZipLib.Zip.ZipEntry;
using ZipOutputStream = ICSharpCode.SharpZipLib.Zip.ZipOutputStream;

namespace Galtarix.QUANODOR.Shared.FileOperations
{
    public class Zip
    {
        #region Methods

        public static void AddFileToZipArchive(string filePath, string folderPathInZip, ZipArchive zipArchive, CompressionLevel compressionLevel)
        {
            var fileInfo = new FileInfo(filePath);
            // Only the file name is kept from the source path. An empty folderPathInZip puts the
            // entry at the archive root.
            string entryNameWithPath = !string.IsNullOrEmpty(folderPathInZip) ? Path.Combine(folderPathInZip, fileInfo.Name) : fileInfo.Name;

            zipArchive.CreateEntryFromFile(filePath, entryNameWithPath, compressionLevel);
        }

        public static void AddStreamToZipArchive(Stream sourceStream, string fileName, string directoryPathInZip, ZipArchive zipArchive, CompressionLevel compressionLevel)
        {
            string entryNameWithPath = !string.IsNullOrEmpty(directoryPathInZip) ? Path.Combine(directoryPathInZip, fileName) : fileName;

            var zipArchiveEntry = zipArchive.CreateEntry(entryNameWithPath, compressionLevel);

            // The source is flushed and rewound so the whole stream is written, whatever was read
            // or written before. This needs a seekable stream.
            sourceStream.Flush();
            sourceStream.Position = 0;

            using (Stream destStream = zipArchiveEntry.Open())
            {
                // false because the entry stream cannot be rewound, so positions are left as they
                // are.
                StreamOperations.CopyStream(sourceStream, destStream, false);
                destStream.Close();
            }
        }

        public static void AddDirectoryToZipArchive(string directoryPath, string directoryPathInZip, ZipArchive zipArchive, CompressionLevel compressionLevel)
        {
            var directoryInfo = new DirectoryInfo(directoryPath);
            FileInfo[] fileInfos = directoryInfo.GetFiles();
            // Files are added before subfolders. Only files create entries, so a folder with no
            // files anywhere below it adds nothing.
            foreach (FileInfo fileInfo in fileInfos)
            {
                Zip.AddFileToZipArchive(fileInfo.FullName, directoryPathInZip, zipArchive, compressionLevel);
            }

            DirectoryInfo[] subDirectoryInfos = directoryInfo.GetDirectories();
            foreach (DirectoryInfo subDirectoryInfo in subDirectoryInfos)
            {
                // Example: directoryPathInZip "logs" and subfolder "2" put that subfolder's files
                // under "logs\2".
                string subDirectoryPathInZip = !string.IsNullOrEmpty(directoryPathInZip) ? Path.Combine(directoryPathInZip, subDirectoryInfo.Name) : subDirectoryInfo.Name;
                Zip.AddDirectoryToZipArchive(subDirectoryInfo.FullName, subDirectoryPathInZip, zipArchive, compressionLevel);
            }
        }

        public static void AddZipItemsToZipArchive(System.Collections.Generic.List<ZipItem> zipItems, ZipArchive zipArchive, CompressionLevel compressionLevel)
        {
            foreach (ZipItem zipItem in zipItems)
            {
                // The checks run in this order. An item with both a file path and a folder path
                // counts as a file. An item with a stream counts as a stream and uses
                // SourceFilePath as its entry name. Items that match none of the three are
                // skipped.
                if (zipItem.IsFileItem())
                {
                    Zip.AddFileToZipArchive(zipItem.SourceFilePath, zipItem.FolderPathInZip, zipArchive, compressionLevel);
                }
                else if (zipItem.IsFolderItem())
                {
                    Zip.AddDirectoryToZipArchive(zipItem.SourceFolderPath, zipItem.FolderPathInZip, zipArchive, compressionLevel);
                }
                else if (zipItem.IsStreamItem())
                {
                    Zip.AddStreamToZipArchive(zipItem.SourceStream, zipItem.SourceFilePath, zipItem.FolderPathInZip, zipArchive, compressionLevel);
                }
            }
        }

        public static void ZipDirectory(string directoryPath, string zipFilePath, CompressionLevel compressionLevel)
        {
            // false leaves the folder's own name out, so entries are relative to the folder.
            ZipFile.CreateFromDirectory(directoryPath, zipFilePath, compressionLevel, false);
        }

        public static void ExtractFileFromZipStream(Stream zipStream, string filePath)
        {
            var zipArchive = new ZipArchive(zipStream, ZipArchiveMode.Read);
            // The same string is both the entry name inside the archive and the output path on
            // disk.
            ZipArchiveEntry fileToExtract = zipArchive.GetEntry(filePath);
            fileToExtract.ExtractToFile(filePath);
        }

        public static Stream GetFileAsStreamFromZipStream(string filePathInZip, Stream zipInputStream, string zipFilePath)
        {
            // true leaves the caller's stream open after the archive is disposed.
            using (var zipArchive = new ZipArchive(zipInputStream, ZipArchiveMode.Read, true))
            {
                ZipArchiveEntry emailZipEntry = zipArchive.GetEntry(filePathInZip);
                if (emailZipEntry == null)
                {
                    // GetEntry matches the full entry name. When only the file-name part of some
                    // entry matches, the zip gets the protected-file message; otherwise it gets
                    // the cannot-open message.
                    if (zipArchive.Entries.Any(entry => entry.Name == filePathInZip))
                    {
                        throw new Exception(string.Format(Shared_lng.ZipFileIsProtectedCannotOpenIt, zipFilePath, Shared_lng.AskToUnzipAndZipWhenRequired));
                    }
                    throw new Exception(string.Format(Shared_lng.ZipFileCannotBeOpened, zipFilePath));
                }
                return emailZipEntry.Open();
            }
        }

        public static void UnzipDirectory(string zipFilePath, string outputDirectoryPath)
        {
            if (string.IsNullOrEmpty(zipFilePath) ||
                !File.Exists(zipFilePath))
            {
                // A path to a file that does not exist is reported with the same exception type as
                // a null or empty path.
                throw new ArgumentNullException("zipFilePath");
            }

            // Recorded before extraction, so the cleanup below removes the folder only when the
            // extraction itself made it.
            bool outputDirectoryExisted = Directory.Exists(outputDirectoryPath);
            try
            {
                ZipFile.ExtractToDirectory(zipFilePath, outputDirectoryPath);
            }
            catch (InvalidDataException e)
            {
                // An output folder that the extraction made is deleted on any extraction failure, so
                // no partial content is left. A folder that existed before stays, with its content.
                if (!outputDirectoryExisted)
                    FileOperation.DeleteFolder(outputDirectoryPath, new HighAvailabilitySettings(true, new TimeSpan(0, 0, 5)));
                // Corrupt archive data is turned into a localized message. Other failures are
                // rethrown unchanged, keeping their stack trace.
                throw new Exception(string.Format(Shared_lng.ZipInvalidDataExceptionByOpening, zipFilePath, e.Message, Shared_lng.AskToUnzipAndZipWhenRequired));
            }
            catch (Exception)
            {
                if (!outputDirectoryExisted)
                    FileOperation.DeleteFolder(outputDirectoryPath, new HighAvailabilitySettings(true, new TimeSpan(0, 0, 5)));
                throw;
            }
        }

        /// <summary>
        /// The items go into a zip stream that may be password protected (the export of
        /// databases), with the same entry names as AddZipItemsToZipArchive gives them.
        /// </summary>
        public static void AddZipItemsToZipStream(System.Collections.Generic.List<ZipItem> zipItems, ZipOutputStream zipStream)
        {
            foreach (ZipItem zipItem in zipItems)
            {
                if (zipItem.IsFileItem())
                {
                    // File and folder items are opened and disposed here, while stream items stay
                    // open for their owner.
                    using (Stream fileStream = File.OpenRead(zipItem.SourceFilePath))
                    {
                        AddStreamToZipStream(fileStream, Path.GetFileName(zipItem.SourceFilePath), zipItem.FolderPathInZip, zipStream);
                    }
                }
                else if (zipItem.IsFolderItem())
                {
                    // Taking the full path makes it match the prefix of the paths that GetFiles
                    // returns, so the Substring below can cut that prefix off.
                    string folderPath = Path.GetFullPath(zipItem.SourceFolderPath);
                    foreach (string filePath in Directory.GetFiles(folderPath, "*", SearchOption.AllDirectories))
                    {
                        // Example: folder C:\data and file C:\data\a\b\x.txt give "\a\b" after the
                        // prefix is cut and "a\b" after trimming. With FolderPathInZip "export",
                        // the entry folder becomes "export\a\b". A file directly in the folder
                        // gives "" and lands in FolderPathInZip itself.
                        string relativeFolder = Path.GetDirectoryName(filePath).Substring(folderPath.Length).TrimStart(Path.DirectorySeparatorChar);
                        string folderPathInZip = string.IsNullOrEmpty(zipItem.FolderPathInZip) ? relativeFolder : Path.Combine(zipItem.FolderPathInZip, relativeFolder);
                        using (Stream fileStream = File.OpenRead(filePath))
                        {
                            AddStreamToZipStream(fileStream, Path.GetFileName(filePath), folderPathInZip, zipStream);
                        }
                    }
                }
                else if (zipItem.IsStreamItem())
                {
                    // Rewound so the whole stream is written even if it was read before.
                    zipItem.SourceStream.Position = 0;
                    AddStreamToZipStream(zipItem.SourceStream, zipItem.SourceFilePath, zipItem.FolderPathInZip, zipStream);
                }
            }
        }

        private static void AddStreamToZipStream(Stream sourceStream, string fileName, string directoryPathInZip, ZipOutputStream zipStream)
        {
            string entryNameWithPath = !string.IsNullOrEmpty(directoryPathInZip) ? Path.Combine(directoryPathInZip, fileName) : fileName;
            // CleanName normalises the joined path into zip entry form, and each entry is stamped
            // with the local time of writing.
            zipStream.PutNextEntry(new ZipEntry(ZipEntry.CleanName(entryNameWithPath)) { DateTime = DateTime.Now });
            StreamOperations.CopyStream(sourceStream, zipStream, false);
            // Each entry must be closed before the next PutNextEntry.
            zipStream.CloseEntry();
        }

        /// <summary>
        /// Extracts a zip that may be password protected; as with the form above, a failure leaves
        /// no output folder behind that the extraction made.
        /// </summary>
        public static void UnzipDirectory(string zipFilePath, string outputDirectoryPath, string password)
        {
            if (string.IsNullOrEmpty(zipFilePath) ||
                !File.Exists(zipFilePath))
            {
                throw new ArgumentNullException("zipFilePath");
            }

            bool outputDirectoryExisted = Directory.Exists(outputDirectoryPath);
            try
            {
                // An empty password is passed as null, which means no password, and the null
                // filter extracts every entry.
                new FastZip { Password = string.IsNullOrEmpty(password) ? null : password }.ExtractZip(zipFilePath, outputDirectoryPath, null);
            }
            catch (Exception)
            {
                // Any failure removes an output folder that did not exist before, then rethrows
                // the original exception.
                if (!outputDirectoryExisted)
                    FileOperation.DeleteFolder(outputDirectoryPath, new HighAvailabilitySettings(true, new TimeSpan(0, 0, 5)));
                throw;
            }
        }

        #endregion Methods
    }
}
