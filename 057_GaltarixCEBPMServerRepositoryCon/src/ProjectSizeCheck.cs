/*
 * Checks that a project's file size plus its two zipped folder sizes stays within a limit, written
 * as a fluent pair: AssertThatProjectSizeOf(...).IsWithinLimitOf(limit).
 */
using Galtarix.TransConf.Repository.Interface;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    internal class ProjectSizeCheck
    {
        public static ProjectSizeCheck AssertThatProjectSizeOf(long projectFileSize, long projectFolderZipSize, long trainingFolderZipSize)
        {
            return new ProjectSizeCheck {TotalSize = projectFileSize + projectFolderZipSize + trainingFolderZipSize };
        }

        private long TotalSize { get; set; }

        public void IsWithinLimitOf(long sizeLimit)
        {
            // A total equal to the limit passes; above it, the exception reports the limit in
            // whole megabytes, so 10,485,760 becomes 10.
            if (TotalSize > sizeLimit)
            {
                var repositoryException = ErrorHandler.CreateRepositoryException(RepositoryError.TotalProjectSizeExceedsMaximumLimit, "");
                repositoryException.Data[RepositoryExceptionData.TotalProjectSizeMB] = sizeLimit / (1024 * 1024);

                throw repositoryException;
            }
        }
    }
}
