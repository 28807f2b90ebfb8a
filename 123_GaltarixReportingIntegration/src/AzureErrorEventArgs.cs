namespace Galtarix.Reporting.Integration {
    /// <summary>
    /// Event arguments indicating the context of an Azure error
    /// </summary>
    public class AzureErrorEventArgs {
        /// <summary>
        /// Read-only after construction; the context is stored as given, including null.
        /// </summary>
        private readonly string _context;

        /// <summary>
        /// Create event arguments
        /// </summary>
        public AzureErrorEventArgs(string context) {
            _context = context;
        }

        /// <summary>
        /// Get the context of the error event
        /// </summary>
        public string Context => _context;
    }
}
