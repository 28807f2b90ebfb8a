namespace Galtarix.TaldeRo.Install
{
    /// <summary>
    /// Outcome of the install check: the installed version, as the same (current) or an older
    /// (previous) one than the media's, the version a rollback restores, or why the run stops.
    /// </summary>
    public class VersionInformation
    {
        public string CurrentVersion { get; set; }

        public string PreviousVersion { get; set; }

        public string RollbackVersion { get; set; }

        public string ErrorMessage { get; set; }
    }
}
