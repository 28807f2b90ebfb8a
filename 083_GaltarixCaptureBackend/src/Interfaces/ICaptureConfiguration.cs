using System.Collections.Generic;

namespace Galtarix.Capture.Backend.Interfaces
{
    /// <summary>
    /// The settings of the capture configuration file (ACConfig.xml) and the rejection notes (ACNotes.xml).
    /// </summary>
    public interface ICaptureConfiguration
    {
        bool ReliableFileSystem { get; }
        int MaxRetrySeconds { get; }
        int MillisecondsBetweenTries { get; }
        string ActiveConfigurationSet { get; }
        string HelpPath { get; }
        bool ShareCredentialsForServices { get; }
        string UserAppDataFolder { get; }
        /// <summary>The columns hidden in the batch open window, by module ID.</summary>
        IDictionary<string, IEnumerable<ColumnNames>> ColumnsHiddenInOpenBatch { get; }
        /// <summary>The rejection notes offered, by module name.</summary>
        IDictionary<string, IEnumerable<string>> RejectionNotes { get; }
    }
}
