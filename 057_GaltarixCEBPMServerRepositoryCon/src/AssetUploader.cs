/*
 * Packs every entry under a folder into a temporary zip file, checks the zip's length against a
 * limit and sends it as a benchmark set through the capture project service under the current
 * session. Upload drives the sequence: ZipBenchmarkSet builds the archive, the size check runs on
 * the finished zip, and the file is streamed to SaveBenchmarkSet before a finally block deletes
 * it. During compression, OnProgressChangedProxy relays archive progress to ProgressChangedEvent
 * and passes a subscriber's cancel flag back to the archiver. Unreadable files are logged as
 * warnings.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Users;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.Utils.Archive;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    using Diagnostics;
    using ServiceInterfaces;

    /// <summary>
    /// Used to upload an asset.
    /// </summary>
    internal class AssetUploader
    {
        #region Properties

        /// <summary>
        /// The progress changed event.
        /// </summary>
        public EventHandler<Galtarix.TransConf.Repository.Interface.ProgressChangedEventArgs> ProgressChangedEvent { get; set; }

        /// <summary>
        /// The maximum asset size in bytes(based on uncompressed data).
        /// </summary>
        public long MaximumAssetSizeInBytes { get; set; }

        #endregion

        #region Member Variables

        /// <summary>
        /// Receives the zipped data as an open stream through SaveBenchmarkSet.
        /// </summary>
        private readonly ICaptureProjectService _streamedCaptureProjectService;
        /// <summary>
        /// Supplies the session id sent with the upload.
        /// </summary>
        private readonly Session _projectBuilderSession;

        private static readonly Logger Logger = Logger.GetTransConfLogger();

        #endregion

        #region Constructors

        public AssetUploader(ICaptureProjectService streamedCaptureProjectService, Session projectBuilderSession)
        {
            _streamedCaptureProjectService = streamedCaptureProjectService;
            _projectBuilderSession = projectBuilderSession;
        }

        #endregion

        #region Methods

        /// <summary>
        /// Returns the length in bytes of the zip that was sent, for example 2,097,152 for a 2 MB
        /// archive; a relative folder is resolved against the current working directory by
        /// Path.GetFullPath.
        /// </summary>
        public long Upload(string folder, string name, string description, string id, string categoryId, bool overwrite)
        {
            FileInfo benchmarkSetFileInfo = null;
            try
            {
                string path = Path.GetFullPath(folder);
                // GetFileSystemEntries lists subdirectories as well as files, at every depth, so a
                // folder holding only empty subfolders still gives a non-empty list.
                List<string> filesToOpen = Directory.GetFileSystemEntries(path, "*", SearchOption.AllDirectories).ToList();
                // Returns null when the folder is empty, which is reported as an invalid folder.
                benchmarkSetFileInfo = ZipBenchmarkSet(filesToOpen, path);
                if (benchmarkSetFileInfo == null)
                {
                    throw new ArgumentException("The folder contains nothing to upload.", "folder");
                }
                long benchmarkSetFileInfoLength = benchmarkSetFileInfo.Length;
                // The limit is compared with the compressed zip's length, and a limit left at 0
                // rejects any archive longer than zero bytes. The exception data gives the limit
                // in whole megabytes by integer division, so 5,000,000 bytes shows as 4.
                if (benchmarkSetFileInfoLength > MaximumAssetSizeInBytes)
                {
                    var exception = ErrorHandler.CreateRepositoryException(RepositoryError.TotalProjectSizeExceedsMaximumLimit, "");
                    exception.Data[RepositoryExceptionData.TotalProjectSizeMB] = MaximumAssetSizeInBytes / (1024 * 1024);

                    throw exception;
                }

                // The stream stays open only for the service call and is closed before the finally
                // block deletes the temporary file.
                using (FileStream benchmarkSetIn = benchmarkSetFileInfo.OpenRead())
                {
                    var benchmarkSetData = new BenchmarkSetData
                                      {
                                          SessionId = _projectBuilderSession.SessionId,
                                          Name = name,
                                          Id = id,
                                          Description = description,
                                          CategoryId = categoryId,
                                          Overwrite = overwrite,
                                          BenchmarkSetZip = benchmarkSetIn
                                      };

                    _streamedCaptureProjectService.SaveBenchmarkSet(benchmarkSetData);
                }

                return benchmarkSetFileInfoLength;
            }
            finally
            {
                // Runs after a successful upload and after any failure, so the temporary zip is
                // removed either way; it also runs when benchmarkSetFileInfo is still null.
                FileDeletion.TryToDeleteFile(benchmarkSetFileInfo);
            }
        }

        /// <summary>
        /// Zip the benchmark set files using the Zip Archiver
        /// </summary>
        /// <param name="fileList"></param>
        /// <param name="directoryName"></param>
        internal FileInfo ZipBenchmarkSet(List<string> fileList, string directoryName)
        {
            if (fileList.Count == 0)
            {
                // Nothing to zip...
                return null;
            }

            // GetTempFileName creates an empty file with a unique name for the archiver to write
            // into; the caller owns the returned file and must delete it, as Upload does.
            var benchmarkSetFile = new FileInfo(Path.GetTempFileName());

            IZipArchiver archiver = ArchiverFactory.Create();

            // Attached before CompressFiles so progress and read errors raised while compressing
            // reach this instance.
            archiver.FileNotReadableEvent += OnFileReadError;
            archiver.ProgressChangedEvent += OnProgressChangedProxy;
            try
            {
                archiver.CompressFiles(benchmarkSetFile.FullName, fileList, directoryName);
            }
            catch
            {
                // The partial zip is deleted here because Upload never receives it and so its
                // finally block cannot remove it.
                FileDeletion.TryToDeleteFile(benchmarkSetFile);
                throw;
            }

            return benchmarkSetFile;
        }

        /// <summary>
        /// This method allows the event handler for the uploader to be the same as the downloader.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">Additional event data passed by the <see cref="Galtarix.Utils.Archive.ProgressChangedEventArgs"/> event.</param>
        private void OnProgressChangedProxy(object sender, Galtarix.Utils.Archive.ProgressChangedEventArgs e)
        {
            // If nobody added a progress changed event, then no need to dig deeper...
            if (ProgressChangedEvent == null)
            {
                return;
            }

            // Copies the percentage and cancel flag into the repository's event args so
            // subscribers shared with the downloader can be reused; writing Cancel back hands a
            // subscriber's cancel request to the archiver.
            var localArgs = new Galtarix.TransConf.Repository.Interface.ProgressChangedEventArgs(e.ProgressPercentage, e.Cancel);
            ProgressChangedEvent(this, localArgs);
            e.Cancel = localArgs.Cancel;
        }

        /// <summary>
        /// Only logs the file name; it sets nothing that would stop compression.
        /// </summary>
        private static void OnFileReadError(object sender, FilenameEventArgs e)
        {
            Logger.LogWarning("Could not read file: {0}", e.Filename);
        }

        #endregion
    }
}
