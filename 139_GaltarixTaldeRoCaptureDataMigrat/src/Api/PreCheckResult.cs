using System;
using System.Collections.Generic;

namespace Galtarix.TaldeRo.CaptureDataMigration.Api
{
    /// <summary>
    /// Result of migration preparation check.
    /// Check specifics number of problematic hierarchies, possibility of migration should be based on how big
    /// the issue underneath it is.
    /// </summary>
    public class PreCheckResult
    {
        /// <summary>
        /// Should migration be run or not based on root folders consistency.
        /// </summary>
        public bool IsDataConsistent { get; internal set; }

        /// <summary>
        /// Error that occurred during check execution.
        /// </summary>
        public Exception Error { get; internal set; }

        /// <summary>
        /// Dictionary of root folders id to last accessed date of folder hierarchy that won't be restored completely
        /// if migration will run in a default behaviour.
        /// </summary>
        public IReadOnlyDictionary<string, string> BrokenHierarchies { get; internal set; }
    }
}
