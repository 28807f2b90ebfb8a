// Stand-in for the BPM server's common libraries (Agility.Server.*): its error codes and the
// exceptions its services raise, the set-up calls a client makes, and the core capture model that
// the project manager reads from a project.
using System;
using System.Collections.Generic;

namespace Agility.Server.Common.ErrorHandling
{
    /// <summary>
    /// The server's error codes; a service fault carries the number as its fault code name.
    /// </summary>
    public enum ErrorCode
    {
        Successful = 0,
        AccessDenied = -2147200000,
        AuthenticationFailure,
        BAD_IDENTITY,
        BAD_PROJECT,
        CAPTURE_BENCHMARK_IN_USE,
        CEVO_ERROR_AWD_PROJ_LOCK_DOES_NOT_EXIST,
        CEVO_ERROR_ILLEGAL_DELETE,
        CEVO_ERROR_PROJECT_LOCK_FAILED,
        CEVO_SESSION_INVALID,
        CORRUPT_PROJECT,
        Canceled,
        DatabaseNotAvailable,
        FeatureNotLicensed,
        InvalidPassword,
        LicenseLimitReached,
        LicensesMissing,
        LogonFailedUnknown,
        MaximumNumberOfUsersReached,
        NO_SUCH_OPERATION,
        NO_SUCH_PROJECT,
        OLD_SERVER_VERSION,
        POSTGRES_CONNECTIVITY_ERROR,
        PROJECT_IS_LARGER_THEN_ALLOWED,
        ProjectNotFound,
        SDS_NOT_CONNECTED,
        SESSION_EXPIRED,
        ServerTrainingSetPathNotFound,
        SystemMigrationInProgress,
        TD_DATA_VALIDATION_FAILED,
        TD_DOCMSG_VALIDATION_INPUT_TABLE_MISSING,
        TD_SESSION_ALREADY_TERMINATED,
        UnsupportedClientProtocol,
        UserAccountCurrentlyUnavailable,
        ProjectAlreadyLocked = -2147199503,
    }

    /// <summary>
    /// A failure of the server itself.
    /// </summary>
    public class SystemException : Exception
    {
        public SystemException(ErrorCode errorCode, string message) : base(message)
        {
            ErrorCode = errorCode;
        }

        public ErrorCode ErrorCode { get; }
    }

    /// <summary>
    /// A request that the server refuses.
    /// </summary>
    public class UserException : Exception
    {
        public UserException(ErrorCode errorCode, string message) : base(message)
        {
            ErrorCode = errorCode;
        }

        public ErrorCode ErrorCode { get; }
    }
}

namespace Agility.Server.Integration.Common.ErrorHandling
{
    /// <summary>
    /// Detail of a fault that carries the server's own message.
    /// </summary>
    public class CustomExceptionDetail
    {
        public int ErrorCode { get; set; }
        public string Message { get; set; }
    }
}

namespace Agility.Server.Common.Configuration
{
    public static class ApplicationSettings
    {
        /// <summary>
        /// appSettings "TraceLogging": whether the client's trace sources log.
        /// </summary>
        public static bool TraceLogging => bool.TryParse(System.Configuration.ConfigurationManager.AppSettings["TraceLogging"], out var on) && on;
    }
}

namespace Agility.Server.Common.Utilities
{
    /// <summary>
    /// The SDK's service registry: nothing is to be registered in this stand-in.
    /// </summary>
    public static class DependencyInjector
    {
        public static bool Initialized { get; private set; }

        public static void Initialize()
        {
            Initialized = true;
        }
    }
}

namespace Agility.Server.Core.Model.Enums
{
    public enum AgilityState
    {
        DraftState = 0,
        PublishedState = 1
    }
}

namespace Agility.Server.Core.Model.Categories
{
    public class CategoryIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }
}

namespace Agility.Server.Core.Model.Capture.Projects
{
    public enum ProjectType
    {
        Simple,
        Advanced,
        ClassOnly
    }
}

namespace Agility.Server.Core.Model.Capture
{
    using Agility.Server.Core.Model.Categories;

    public class DocumentTypeIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }

    /// <summary>
    /// A class (document type) of a project, with the class it derives from.
    /// </summary>
    public class DocumentType
    {
        public DocumentTypeIdentity Identity { get; set; } = new DocumentTypeIdentity();
        public DocumentTypeIdentity ParentDocumentType { get; set; }
    }

    public class DocumentTypeCollection : List<DocumentType> { }

    /// <summary>
    /// The folder type of a project with foldering, as its XML.
    /// </summary>
    public class FolderType
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string Xml { get; set; }
        public CategoryIdentity Category { get; set; }
    }
}
