/*
 * Carries the file path, the threads to wait for and the logger into
 * ThreadDeleteFileAfterSynch.Func. The thread list can be replaced after construction, and a null
 * or empty list means the deletion does not wait.
 */
using Galtarix.QUANODOR.Shared.FileOperations;
using System.Collections.Generic;
using System.Threading;

namespace Galtarix.QUANODOR.Shared.FileOperations
{
    public class ThreadParameterDeleteFile
    {
        #region Properties

        public List<Thread> ThreadsUsingTheFile { get; set; }

        public ServerLogging Logger { get; private set; }

        public string FilePath { get; private set; }

        #endregion Properties

        #region Constructors


        public ThreadParameterDeleteFile(string filePath, List<Thread> threadsUsingTheFile, ServerLogging logger)
        {
            Logger = logger;
            FilePath = filePath;
            ThreadsUsingTheFile = threadsUsingTheFile;
        }
        #endregion Constructors
    }
}
