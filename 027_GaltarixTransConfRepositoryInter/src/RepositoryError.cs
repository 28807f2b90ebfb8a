/*
 * Error codes carried by RepositoryException, plus the names of extra data that some errors
 * report. Both enums number their members implicitly from zero in declaration order, so each
 * number depends on the member's position.
 */
namespace Galtarix.TransConf.Repository.Interface
{
    /// <summary>
    /// Exceptions (Error) thrown by TransformationRepository implementations
    /// </summary>
    public enum RepositoryError
    {
        /// <summary>
        /// Value 0, the default of an uninitialized RepositoryError.
        /// </summary>
        None,
        Database,
        SaveFailed,
        ProjectFolderDoesNotExist,
        ProjectDoesNotExist,
        DuplicateName,
        UnknownTaException,
        CategoryNotFound,
        LockedInTotalAgility,
        LockedByDifferentUser,
        LockFailed,
        UnlockFailed,
        ForceUnlockFailed,
        ProjectIdUnknown,
        ConnectionError,
        UserAlreadyLoggedOn,
        NotConnected,
        BadZipFile,
        ConfigurationSettingNotFound,
        UserUnknown,
        FileAccessError,
        NewSamplesError,
        InvalidSessionError,
        AccessDenied,
        WindowsAuthenticationFailed,
        InvalidUserNameOrPassword,
        NewerTotalAgilityServicesRequired,
        NewerTransformationDesignerRequired,
        MaximumProjectSizeExceeded,
        MissingDll,
        MissingDependentLibs,
        WrongConfig,
        WrongImplementation,
        MissingAppConfigFile,
        FileLoad,
        /// <summary>
        /// Value 35. The source control members below continue at 36, so inserting a member above
        /// this point shifts every later number.
        /// </summary>
        UnknownException,

        // source control related
        NotUnderSourceControl,
        AlreadyCheckedOut,
        NotCheckedOut,

        // Benchmarking and Performance Testing
        BenchmarkSetDoesNotExist,

        // server repository connector
        AutoUpgraderServiceUnavailable,
        /// <summary>
        /// The server connector block starts here at 41, after AutoUpgraderServiceUnavailable at
        /// 40, and runs to WarningProjectUnLockFailed at 93.
        /// </summary>
        AutomatedProceduresRepositoryError,
        BadClientRequestError,
        BenchmarkSetInUse,
        CannotUseAccount,
        CantCheckinProjectFromOtherUser,
        CantCheckoutProjectAlreadyOut,
        CommunicationFailure,
        ConnectionFailed,
        CorruptProject,
        EnvironmentProblem,
        FatalServerError,
        FeatureNotLicensed,
        General,
        GetClassificationDatabasesFailed,
        ImportFailed,
        ImportFailedNoMemoryAvailableForImport,
        InputTableCheckFailed,
        InvalidIdentity,
        InvalidProject,
        /// <summary>
        /// This is a separate value from InvalidUserNameOrPassword above, which differs only in
        /// letter case and has value 25.
        /// </summary>
        InvalidUsernameOrPassword,
        LicenseLimitReached,
        LockDoesNotExist,
        LoginFailed,
        LoginRequired,
        MissingLicense,
        MissingParameter,
        MissingSession,
        NoAccessRight,
        NotLoggedIn,
        OperationCanceled,
        ProjectARBACRevoked,
        ProjectAlreadyLocked,
        ProjectDataInUse,
        /// <summary>
        /// This is a separate value from ProjectDoesNotExist, so code matching one does not match
        /// the other.
        /// </summary>
        ProjectNotFound,
        /// <summary>
        /// One of three size-related errors, together with MaximumProjectSizeExceeded and
        /// TotalProjectSizeExceedsMaximumLimit; each has its own value.
        /// </summary>
        ProjectSizeLimitExceededError,
        ProjectVersionNotSupported,
        RepositoryCannotBeAccessed,
        SdsNotConfigured,
        ServerIsNotAvailable,
        ServiceNotSupported,
        ServiceUnavailable,
        SessionDisconnected,
        SessionExpired,
        SessionIdIsInvalid,
        SessionTerminated,
        SessionTimeout,
        SourceControlItemStatusUnknown,
        TenantNotAvailable,
        TotalProjectSizeExceedsMaximumLimit,
        TransformationZipContentInvalid,
        UserAuthenticationFailed,
        VagueConnectionError,
        /// <summary>
        /// Adding new members after this one keeps every existing number unchanged.
        /// </summary>
        WarningProjectUnLockFailed,
      }

    /// <summary>
    /// Additional data to be returned for specific exception types.
    /// </summary>
    public enum RepositoryExceptionData
    {
        /// <summary>
        /// Values are 0, 1 and 2 in this order, and MaximumAllowedSizeInMegabyte is the default.
        /// </summary>
        MaximumAllowedSizeInMegabyte,
        MaximumProjectUploadSizeAllowedInMegaBytes,
        TotalProjectSizeMB,
    }
}
