/*
 * Groups the inputs for deleting a zip file and its folder: the two names, a logger and a list of
 * threads, all set in the constructor.
 */
using System.Collections.Generic;
using System.Threading;
using Galtarix.QUANODOR.Shared;
namespace Galtarix.QUANODOR.Server
{
    class DeleteZipFileSettings
    {
        public List<System.Threading.Thread> RunningThreads { get; set; }
  
        public ServerLogging Logger { get; private set; }
        public string ZipFilename { get; private set; }
        public string ZipFolderName { get; private set; }
        public DeleteZipFileSettings(string zipFilename, string zipFoldername, ServerLogging logger, List<System.Threading.Thread> replicationsThread)
        {
            Logger = logger;
            ZipFilename = zipFilename;
            ZipFolderName = zipFoldername;
            // The caller's list is stored by reference, so changes made through either are visible
            // to both.
            RunningThreads = replicationsThread;
        }
    }
}
