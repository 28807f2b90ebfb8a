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
        KBLS,
        /// <summary>A module of none of these kinds (019's batch logging of an unknown log file prefix).</summary>
        None,
        /// <summary>The application log of the interactive runtime modules (037's start).</summary>
        Runtime
    }
}
