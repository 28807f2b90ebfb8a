namespace Galtarix.Mailroom.Logger
{
    /// <summary>
    /// Various Module Names, for which we will log
    /// </summary>
    public enum ModuleNames
    {
        /// <summary>
        /// Names are matched against the text before '#' in module names and against log file names
        /// when purging.
        /// </summary>
        Server,
        DocReview,
        Validation,
        Verification,
        Correction,
        KBLS
    }
}
