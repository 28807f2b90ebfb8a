using System;
using System.Collections.Generic;

namespace Galtarix.TaldeRo.CaptureDataMigration.Api
{
    /// <summary>
    /// The class describes the final result of the migration.
    /// </summary>
    public class MigrationResult
    {
        /// <summary>
        /// A flag indicated if the migration is successfully completed.
        /// </summary>
        public bool Succeeded { get; internal set; }

        /// <summary>
        /// Error that caused migration to crash. Available when the migration is not successfully completed.
        /// </summary>
        public Exception Error { get; internal set; }

        /// <summary>
        /// Folders that are broken and should not be migrated.
        /// </summary>
        public IReadOnlyCollection<string> BrokenRootFolders { get; internal set; }
    }
}
