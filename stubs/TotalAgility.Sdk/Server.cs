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

namespace Agility.Server.Common.ErrorHandling
{
    /// <summary>
    /// A failure in data that the server hands out, such as a document type's XML.
    /// </summary>
    public class ApplicationException : Exception
    {
        public ApplicationException(string message) : base(message) { }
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
    using System.Collections.Specialized;
    using System.Configuration;
    using System.Configuration.Internal;
    using System.Reflection;

    /// <summary>
    /// Sets up the SDK's clients. They read their server from the "SdkServicesLocation" app
    /// setting, which a client program may set for each call: the program's app settings become
    /// one collection that can be written (Mono builds a new read-only one on each read).
    /// </summary>
    public static class DependencyInjector
    {
        public static void Initialize()
        {
            ConfigurationManager.GetSection("appSettings");
            FieldInfo field = typeof(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic | BindingFlags.Static)
                ?? typeof(ConfigurationManager).GetField("s_configSystem", BindingFlags.NonPublic | BindingFlags.Static);
            var current = (IInternalConfigSystem)field.GetValue(null);
            if (!(current is WritableAppSettings))
                field.SetValue(null, new WritableAppSettings(current));
        }

        private class WritableAppSettings : IInternalConfigSystem
        {
            private readonly IInternalConfigSystem _configSystem;
            private NameValueCollection _appSettings;

            public WritableAppSettings(IInternalConfigSystem configSystem)
            {
                _configSystem = configSystem;
            }

            public bool SupportsUserConfig => _configSystem.SupportsUserConfig;

            public object GetSection(string configKey) => configKey != "appSettings"
                ? _configSystem.GetSection(configKey)
                : _appSettings ?? (_appSettings = new NameValueCollection((NameValueCollection)_configSystem.GetSection(configKey)));

            public void RefreshConfig(string sectionName)
            {
                if (sectionName == "appSettings")
                    _appSettings = null;
                _configSystem.RefreshConfig(sectionName);
            }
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
