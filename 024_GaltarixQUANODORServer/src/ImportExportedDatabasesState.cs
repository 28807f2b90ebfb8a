using System.Collections.Generic;
using System.Threading;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// What an import of exported databases started: the names the databases were imported under and the threads
    /// that import them.
    /// </summary>
    internal class ImportExportedDatabasesState
    {
        internal ImportExportedDatabasesState(List<string> importedDatabaseNames, List<Thread> importThreads)
        {
            ImportedDatabaseNames = importedDatabaseNames;
            ImportThreads = importThreads;
        }

        internal List<string> ImportedDatabaseNames { get; private set; }

        internal List<Thread> ImportThreads { get; private set; }
    }
}
