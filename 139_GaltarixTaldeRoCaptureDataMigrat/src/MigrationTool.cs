using System;
using System.Threading;

using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation.DAL;

using Galtarix.TaldeRo.CaptureDataMigration.Properties;

namespace Galtarix.TaldeRo.CaptureDataMigration
{
    /// <summary>
    /// Class to handle main upgrade logic.
    /// </summary>
    public static class MigrationTool
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger();

        /// <summary>
        /// Unused code.
        /// </summary>
        /// <param name="args">Console parameters.</param>
        public static void Main(string[] args)
        {
        }

        /// <summary>
        /// Main migration logic.
        /// </summary>
        /// <param name="connectionString">Database connect string.</param>
        /// <param name="token">Cancel token to stop migration process</param>
        public static void Run(string connectionString, CancellationToken token)
        {
            if (token.IsCancellationRequested)
            {
                // Run only honours cancellation; it throws OperationCanceledException when the
                // token is already cancelled and otherwise returns at once.
                token.ThrowIfCancellationRequested();
            }
        }

        /// <summary>
        /// Checks the DB connection.
        /// </summary>
        /// <param name="connectionString">The database connection string.</param>
        public static void CheckConnection(string connectionString)
        {
            if (string.IsNullOrEmpty(connectionString))
            {
                // An empty string is rejected with the same ArgumentNullException as null.
                throw new ArgumentNullException(nameof(connectionString), Resources.ConnectionStringIsEmpty);
            }

            var session = new DatabaseSession(connectionString);
            // Success means the connection could be obtained. Any failure from the session
            // surfaces to the caller as an exception.
            session.GetConnection();
        }
    }
}
