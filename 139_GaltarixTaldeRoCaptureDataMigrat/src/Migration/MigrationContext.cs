/*
 * Bundles the settings, progress reporter, cancellation token and hierarchy lists that the
 * migration steps pass around, and builds a ready instance from the caller's arguments.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.TaldeRo.CaptureDataMigration.Api;

namespace Galtarix.TaldeRo.CaptureDataMigration.Migration
{
    internal class MigrationContext
    {
        public MigrationSettings Settings { get; set; }

        /// <summary>
        /// Read through Settings on every access, so it follows any later change to
        /// Settings.DbConnectionString and fails if Settings is null.
        /// </summary>
        public string ConnString => Settings.DbConnectionString;
        public MigrationProgress Progress { get; set; }

        public List<string> BrokenHierarchies { get; set; }

        public IdentityProvider IdProvider { get; set; }

        public CancellationToken CancelToken { get; set; }

        public IEnumerable<string> ExcludedHierarchies { get; private set; }

        /// <summary>
        /// Only the connection string is set on the new settings, and IdProvider is left unset.
        /// BrokenHierarchies starts empty, and ExcludedHierarchies holds the caller's sequence
        /// itself.
        /// </summary>
        public static MigrationContext Create(IProgress<MigrationProgressStatus> progressCallback,
            string documentsDbConnectionString,
            CancellationToken token, IEnumerable<string> excludedHierarchies)
        {
            return new MigrationContext()
            {
                Settings =
                    new MigrationSettings()
                    {
                        DbConnectionString = documentsDbConnectionString
                    },
                Progress = MigrationProgress.Initialize(progressCallback),
                BrokenHierarchies = new List<string>(),
                CancelToken = token,
                ExcludedHierarchies = excludedHierarchies
            };
        }
    }
}
