/*
 * SharedConstants holds public names for classification, extraction and table training and for
 * samples, and FileNameConstants holds the internal standard project name and its lock file name.
 */
namespace Galtarix.CEBPM.Server.Repository.Connector
{
    public static class SharedConstants
    {
        public const string ClassificationTraining = "ClassificationTraining";
        public const string ExtractionTraining = "ExtractionTraining";
        public const string TableTraining = "TableTraining";
        public const string Samples = "Samples";
    }

    internal static class FileNameConstants
    {
        internal const string StandardProjectName = "project";
        internal const string ProjectLockFile = "project.lck";
    }
}
