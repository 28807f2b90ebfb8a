namespace Galtarix.Mailroom.Logger
{
    /// <summary>
    /// Different Log levels.
    /// </summary>
    public enum LogLevels
    {
        /// <summary>Errors</summary>
        Error = 0,
        /// <summary>Warnings</summary>
        Warning = 1,
        /// <summary>Information</summary>
        Info = 2,
        /// <summary>Debug Information</summary>
        Debug = 3
    }
}
