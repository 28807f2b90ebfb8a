/*
 * Bundles a cluster node, a file-import message, a logger, a list of database names, a database
 * manager and a source path into one object. Only the constructor sets these values, so code
 * outside the class can only read them.
 */
namespace Galtarix.QUANODOR.Server
{
    using Galtarix.QUANODOR.ConfigInterface;
    using Galtarix.QUANODOR.Shared;
    using System.Collections.Generic;

    /// <summary>
    /// Used as settings for replication
    /// </summary>
    internal class ReplicationSettings
    {
        public ClusterNode Node { get; private set; }

        public FileImportDatabaseMessage Message { get; private set; }

        public ServerLogging Log { get; private set; }

        public List<string> Databases { get; private set; }

        public DatabaseManager DBManager { get; private set; }

        public string SourcePath { get; private set; }

        public ReplicationSettings(ClusterNode node, FileImportDatabaseMessage message, ServerLogging log, List<string> databases, DatabaseManager manager, string sourcePath)
        {
            this.Node = node;
            this.Message = message;
            this.Log = log;
            // This keeps a reference to the caller's list rather than a copy, so later changes to
            // that list show through Databases.
            this.Databases = databases;
            this.DBManager = manager;
            this.SourcePath = sourcePath;
        }
    }
}
