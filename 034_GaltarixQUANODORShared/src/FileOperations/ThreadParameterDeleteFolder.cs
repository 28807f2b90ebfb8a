/*
 * Carries the folder path, the threads to wait for, the logger and the content-only flag into
 * ThreadDeleteFolderAfterSynch.Func. The thread list can be replaced after construction, and a
 * null or empty list means no waiting.
 */
using Galtarix.QUANODOR.Shared.FileOperations;
using System.Collections.Generic;
using System.Threading;

namespace Galtarix.QUANODOR.Shared.FileOperations
{
    public class ThreadParameterDeleteFolder
    {
        #region Properties

        public List<Thread> ThreadsUsingTheFolder { get; set; }

        public ServerLogging Logger { get; private set; }

        public string FolderPath { get; private set; }

        /// <summary>
        /// True keeps the folder and deletes only what it holds.
        /// </summary>
        public bool DeleteContentOnly { get; private set; }

        #endregion Properties

        #region Constructors

        public ThreadParameterDeleteFolder(string folderPath, List<Thread> threadsUsingTheFolder, ServerLogging logger, bool deleteContentOnly)
        {
            Logger = logger;
            FolderPath = folderPath;
            ThreadsUsingTheFolder = threadsUsingTheFolder;
            DeleteContentOnly = deleteContentOnly;
        }
        #endregion Constructors
    }
}
