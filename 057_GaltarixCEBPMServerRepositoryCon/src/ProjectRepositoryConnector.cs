namespace Galtarix.CEBPM.Server.Repository.Connector
{
    using System;
    using System.Configuration;
    using System.Diagnostics;
    using System.Net;
    using System.Net.Security;
    using System.Security.Cryptography.X509Certificates;
    using System.Security.Principal;
    using System.ServiceModel;
    using System.ServiceModel.Security;

    using Agility.Sdk.Model.Server;
    using Agility.Sdk.Model.Users;
    using Agility.Server.Common;
    using Agility.Server.Common.Configuration;
    using Agility.Server.Common.ErrorHandling;
    using Agility.Server.Common.Utilities;

    using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
    using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
    using Galtarix.TA.Logging;
    using Galtarix.TransConf.Repository.Interface;
    using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

    using ProjectInfo = Galtarix.TransConf.Repository.Interface.ProjectInfo;
    using ServerSettings = Galtarix.TransConf.Repository.Interface.ServerSettings;
    using SystemException = Agility.Server.Common.ErrorHandling.SystemException;
    using IAssetService = Galtarix.TransConf.Repository.Interface.ServiceInterfaces.IAssetService;
    using ISourceControlService = Galtarix.TransConf.Repository.Interface.ServiceInterfaces.ISourceControlService;
    using IAIService = Galtarix.TransConf.Repository.Interface.ServiceInterfaces.IAIService;
    using IOcrService = Galtarix.TransConf.Repository.Interface.ServiceInterfaces.IOcrService;
    using ApplicationException = System.ApplicationException;

    /// <summary>
    /// TA server-side Capture Model repository connector..
    /// </summary>
    public class ProjectRepositoryConnector : IRepositoryConnector
    {
        /// <summary>
        /// Shared by all instances; both fields come from the same TransConf logger.
        /// </summary>
        private static readonly Logger Log = Logger.GetTransConfLogger();
        private static readonly TraceSource TraceSource = Logger.GetTransConfLogger().Source;

        /// <summary>
        /// appSettings key read by AcceptAllCertificatesIsSet; only a value that parses as a
        /// boolean true turns it on.
        /// </summary>
        private const string TdAcceptAllCertificatesKey = "AcceptAllCertificates";

        /// <summary>
        /// The name in the config file where the SDK services location is stored.
        /// </summary>
        internal const string TaServicesConfigKey = "SdkServicesLocation";

        /// <summary>
        /// The logon protocol for TA logon with UI.
        /// </summary>
        private const int LogonProtocol = 8; // Logon with UI

        /// <summary>
        /// You can specify a service location otherwise sdk services location from the app.config file is used instead.
        /// </summary>
        private string _fixedServiceLocation;

        /// <summary>
        /// Null until a Connect overload succeeds, and null again after Disconnect or after
        /// IsConnected finds the session invalid. Every service factory below passes this field as
        /// it is, so services built while it is null get a null session.
        /// </summary>
        private Session _projectBuilderSession;

        /// <summary>
        /// Chosen only by Connect(bool, string, string), from whether a user name was given. Until
        /// then it keeps its default value, which every endpoint built by this class then uses.
        /// </summary>
        private TotalAgilityEndpointType _installationType;

        /// <summary>
        /// Initializes a new instance of the <see cref="ProjectRepositoryConnector"/> class.
        /// </summary>
        public ProjectRepositoryConnector()
        {
            // Runs before dependency injection and trace sources are initialised, so it goes
            // straight to the static TraceSource.
            TraceSource.TraceEvent(TraceEventType.Verbose, 2,
                                   string.Format("{0}: ProjectRepositoryConnector::ctor: Initializing Unity (dependency injection)", DateTime.Now));
            // Must run before any SDK factory call; every other member relies on this constructor
            // having run.
            DependencyInjector.Initialize();
            TraceLogSources.Initialize(ApplicationSettings.TraceLogging);

            _projectBuilderSession = null; // will be set during Connect();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ProjectRepositoryConnector"/> class.
        /// </summary>
        /// <param name="totalAgilitySdkServicesLocation">SDK services endpoint location that you can set optionally.</param>
        public ProjectRepositoryConnector(string totalAgilitySdkServicesLocation)
            : this()
        {
            // Chaining to the default constructor first means injection and tracing are set up
            // before the location is stored.
            _fixedServiceLocation = totalAgilitySdkServicesLocation;
        }

        /// <summary>
        /// You can use this function to specify a service location (loaded in case of the common constructor
        /// SDK services endpoint from the app.config file) or overwrite it. 
        /// </summary>
        public void SetTotalAgilityEndpoint(string endpoint)
        {
            // A null or empty value does not clear anything useful: GetSdkServicesLocation then
            // falls back to the app.config entry.
            _fixedServiceLocation = endpoint;
        }

        /// <summary>
        /// GetCurrentTATransConfVersions gets the TA Server current ProductMajorVersion and ProductMinorVersion.
        /// </summary>
        /// <returns>Returns the TA Server version</returns>
        public Version GetCurrentTaServerVersion()
        {
            // Only ActionNotSupportedException is translated, which a server without this
            // operation raises. Other communication errors reach the caller unchanged.
            try
            {
                var sdkServicesLocation = GetSdkServicesLocation();
                // This client endpoint needs no session, so the version can be read before
                // Connect. It does use the current _installationType, so its result can differ
                // before and after a password logon.
                var taService = TotalAgilityServiceFactory.GetClientService(new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
                // The server sends the version as text; ProductVersionParser turns it into a
                // Version the caller can compare.
                return ProductVersionParser.ParseVersionString(taService.GetTDCompatibility().CurrentTAVersion);
            }
            catch (ActionNotSupportedException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServiceNotSupported, e);
            }
        }

        /// <summary>
        /// GetMinimumTdVersion gets the minimum TD version.
        /// </summary>
        /// <returns>The minimum TD version.</returns>
        public Version GetMinimumTdVersion()
        {
            try
            {
                var sdkServicesLocation = GetSdkServicesLocation();
                var taService = TotalAgilityServiceFactory.GetClientService(new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
                // Same compatibility call as GetCurrentTaServerVersion, but reads the minimum
                // designer version instead of the server's own.
                return ProductVersionParser.ParseVersionString(taService.GetTDCompatibility().MinimumTDVersion);
            }
            catch (ActionNotSupportedException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServiceNotSupported, e);
            }
        }

        /// <summary>
        /// GetHelpUrl obtains the online help url from the server.
        /// </summary>
        /// <returns>Returns a <see cref="String"/> with the help url</returns>
        public string GetHelpURL()
        {
            try
            {
                var sdkServicesLocation = GetSdkServicesLocation();
                var taService = TotalAgilityServiceFactory.GetClientService(new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
                return taService.GetHelpURL();
            }
            catch (ActionNotSupportedException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServiceNotSupported, e);
            }
        }

        /// <summary>
        /// GetServerSettings.
        /// </summary>
        /// <returns>Returns a <see cref="ServerSettings"/> with the data</returns>
        public ServerSettings GetServerSettings()
        {
            // Nothing here is translated into a repository exception, unlike the version and help
            // URL calls.
            var sdkServicesLocation = GetSdkServicesLocation();
            var serverService = TotalAgilityServiceFactory.GetServerService(new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            // With no session the null-conditional passes a null session id instead of throwing
            // here.
            var serverSettings3 = serverService.GetServerSettings3(
                _projectBuilderSession?.SessionId,
                25);
            // Only this one flag is copied. A missing ServerEntity reads as false rather than
            // throwing.
            var result = new ServerSettings { EnableAutomaticDocumentTypeImprovement = serverSettings3.ServerEntity != null && serverSettings3.ServerEntity.EnableAutomaticDocumentTypeImprovement };
            return result;
        }

        /// <summary>
        /// CurrentUser gets the current session user.
        /// </summary>
        /// <returns>The current session user</returns>
        public string CurrentUser()
        {
            // Without a session this returns an empty string, never null.
            if (_projectBuilderSession == null)
            {
                return string.Empty;
            }

            return _projectBuilderSession.DisplayName;
        }
 
        /// <summary>
        /// CurrentUserId gets the current user id.
        /// </summary>
        /// <returns>The current user id.</returns>
        public string CurrentUserId()
        {
            if (_projectBuilderSession == null)
            {
                return string.Empty;
            }

            return _projectBuilderSession.ResourceId;
        }

        /// <summary>
        /// Connect allows connecting against the TA Server by using a session Id.
        /// </summary>
        /// <param name="sessionId">The session id obtained when logged to the TA Server previously.</param>
        public void Connect(string sessionId)
        {
            // Uses whatever _installationType is current, because only the three-argument Connect
            // sets it.
            var sdkServicesLocation = GetSdkServicesLocation();
            var userService = TotalAgilityServiceFactory.GetUserService(new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            // The returned session replaces the stored one without checking IsValid. IsConnected
            // is what checks validity.
            _projectBuilderSession = userService.ValidateSession(sessionId);
        }

        /// <summary>
        /// Tries to connect using windows logon (if username is empty) or TA logon.
        /// If the connection is successful the session is stored.
        /// If the connection fails a repository exception is thrown.
        /// </summary>
        public void Connect(bool overwriteSession, string username, string password)
        {
            // With the setting on, a single subscription is kept on the process-wide
            // ServicePointManager callback. The callback returns true only when the platform found
            // no policy errors.
            if (AcceptAllCertificatesIsSet())
            {
                ServicePointManager.ServerCertificateValidationCallback -= ServerCertificateValidationCallback;
                ServicePointManager.ServerCertificateValidationCallback += ServerCertificateValidationCallback;
            }

            // An empty or null user name selects Windows logon against an on-premises endpoint.
            // Any user name selects password logon against an Azure endpoint.
            _installationType = string.IsNullOrEmpty(username) ? TotalAgilityEndpointType.OnPremises : TotalAgilityEndpointType.Azure;
            
            Log.LogVerbose("ProjectRepositoryConnector::Connect : enter");
            // Built after _installationType is set, so the user service matches the logon type
            // chosen above.
            var sdkServicesLocation = GetSdkServicesLocation();
            var userService = TotalAgilityServiceFactory.GetUserService(new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            var type = string.Empty;
            try
            {
                // The two branches cover both values this method assigns, so exactly one logon
                // call runs.
                if (_installationType == TotalAgilityEndpointType.OnPremises)
                {
                    TryWindowsLogon(userService, overwriteSession);
                }
                else
                {
                    if (_installationType == TotalAgilityEndpointType.Azure)
                    {
                        TryTaLogon(userService, overwriteSession, username, password);
                    }
                }

                // Reached only after a logon call has stored a session.
                Log.LogVerbose("Session established for user {0}", _projectBuilderSession.DisplayName);
            }
            catch (FaultException e)
            {
                // Known logon faults are mapped to specific repository errors, and the first
                // matching code wins. Two different server codes both become LicenseLimitReached.
                if (ErrorHandler.Compare(e, ErrorCode.MaximumNumberOfUsersReached))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.LicenseLimitReached, e);
                }

                if (ErrorHandler.Compare(e, ErrorCode.LicenseLimitReached))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.LicenseLimitReached, e);
                }

                if (ErrorHandler.Compare(e, ErrorCode.FeatureNotLicensed))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.FeatureNotLicensed, e);
                }

                if (ErrorHandler.Compare(e, ErrorCode.AuthenticationFailure))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.UserAuthenticationFailed, e);
                }

                if (ErrorHandler.Compare(e, ErrorCode.UserAccountCurrentlyUnavailable))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.CannotUseAccount, e, type);
                }

                if (ErrorHandler.Compare(e, ErrorCode.InvalidPassword))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.InvalidUsernameOrPassword, e);
                }

                // These two faults give the caller a repository error with no inner exception and
                // an empty message argument.
                if (ErrorHandler.Compare(e, ErrorCode.UnsupportedClientProtocol))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.VagueConnectionError, string.Empty);
                }

                // This fault was added when a point of no return was reached during logon
                if (ErrorHandler.Compare(e, ErrorCode.LogonFailedUnknown))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.VagueConnectionError, string.Empty);
                }

                // Any other fault becomes ConnectionFailed with the fault kept as the inner
                // exception.
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ConnectionFailed, e);
            }
            catch (SystemException systemException)
            {
                // This is the SDK's SystemException from the alias at the top, not
                // System.SystemException.
                throw ErrorHandler.CreateFromSystemException(systemException);
            }
            catch (CommunicationObjectFaultedException e)
            {
                // Transport, security and protocol failures are all reported as
                // ServerIsNotAvailable. Catch order matters: these clauses come after
                // FaultException, so plain faults never reach them.
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }
            catch (EndpointNotFoundException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }
            catch (MessageSecurityException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }
            catch (ServerTooBusyException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }
            catch (ActionNotSupportedException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }
            catch (SecurityNegotiationException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }
            catch (ProtocolException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }
            catch (Exception e)
            {
                // Last resort: anything else, including the ApplicationException thrown when there
                // is no Windows identity, becomes ConnectionFailed.
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ConnectionFailed, e);
            }

            // Reached only when logon succeeded, because every catch above rethrows.
            Log.LogInfo("ProjectRepositoryConnector::Connect: logged on with {0}", type);
        }

        /// <summary>
        /// Tries to connect using windows logon.
        /// If the connection is successful the session is stored.
        /// If the connection fails a repository exception is thrown.
        /// </summary>
        public void Connect(bool overwriteSession)
        {
            // Passing a null user name forces the Windows / on-premises path.
            Connect(overwriteSession, null, null);
        }

        /// <summary>
        /// Disconnect() it is equivalent to the TA logoff. Invalidates the session.
        /// </summary>
        public void Disconnect()
        {
            // Without a session this does nothing and makes no server call.
            if (_projectBuilderSession == null)
            {
                return;
            }

            var sdkServicesLocation = GetSdkServicesLocation();
            var userService = TotalAgilityServiceFactory.GetUserService(new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            try
            {
                // If LogOff throws, the session field is kept, so a later Disconnect retries with
                // the same session id.
                userService.LogOff(_projectBuilderSession.SessionId);
            }
            catch (FaultException e)
            {
                if (ErrorHandler.Compare(e, ErrorCode.AuthenticationFailure))
                {
                    // An authentication fault on logoff is reported as ServerIsNotAvailable, not
                    // as an authentication error.
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
                }

                throw ErrorHandler.CreateRepositoryException(RepositoryError.ConnectionFailed, e);
            }
            catch (SystemException systemException)
            {
                throw ErrorHandler.CreateFromSystemException(systemException);
            }

            // Cleared only after the server accepted the logoff.
            _projectBuilderSession = null;
        }

        /// <summary>
        /// Checks whether we are still connected or not.
        /// </summary>
        public bool IsConnected()
        {
            // Returns false without contacting the server when no session is stored.
            if (_projectBuilderSession == null)
            {
                return false;
            }

            var sdkServicesLocation = GetSdkServicesLocation();
            var userService = TotalAgilityServiceFactory.GetUserService(new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            Session session = null;
            try
            {
                session = userService.ValidateSession(_projectBuilderSession.SessionId);
            }
            catch (FaultException e)
            {
                if (ErrorHandler.Compare(e, ErrorCode.AuthenticationFailure))
                {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.UserAuthenticationFailed, e);
                }

                // Any fault other than an authentication failure counts as an invalid session, not
                // as an error.
                session = null;
            }
            catch (EndpointNotFoundException e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }
            catch (SystemException systemException)
            {
                throw ErrorHandler.CreateFromSystemException(systemException);
            }
            catch (ArgumentException e)
            {
                // ArgumentException is caught before the general Exception clause; both map to
                // ServerIsNotAvailable.
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }
            catch (Exception e)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ServerIsNotAvailable, e);
            }

            // A missing or invalid session clears the stored one, so later calls see the connector
            // as disconnected.
            if (session == null || !session.IsValid)
            {
                _projectBuilderSession = null;
                return false;
            }
            else
            {
                return true;
            }
        }

        /// <summary>
        /// The UserIdentity built here is used only for the log line in TryWindowsLogon. The logon
        /// call itself takes the protocol and flag directly.
        /// </summary>
        private static UserIdentity GetWindowsUserIdentity(bool overwriteSession)
        {
            var identity = WindowsIdentity.GetCurrent();

            // Checked before any server call, so a missing identity fails before contacting the
            // server.
            if (identity == null)
            {
                TraceSource.TraceEvent(TraceEventType.Error, 2, "ProjectRepositoryConnector::Connect: couldn't get a windows identity");
                throw new ApplicationException("Windows identity is null");
            }

            // UnconditionalLogOn carries overwriteSession as given by the caller.
            return new UserIdentity { UserId = identity.Name, UnconditionalLogOn = overwriteSession, LogOnProtocol = LogonProtocol };
        }

        private static UserIdentityWithPassword GetUserIdentity(bool overwriteSession, string username, string password)
        {
            return new UserIdentityWithPassword
                       {
                           UserId = username,
                           UnconditionalLogOn = overwriteSession,
                           LogOnProtocol = LogonProtocol,
                           Password = password
                       };
        }

        /// <summary>
        /// A missing, empty or non-boolean value leaves the setting off.
        /// </summary>
        private static bool AcceptAllCertificatesIsSet()
        {
            var result = bool.TryParse(ConfigurationManager.AppSettings[TdAcceptAllCertificatesKey], out var acceptAllCertificates);

            return result && acceptAllCertificates;
        }

        /// <summary>
        /// Validates server certificate.
        /// Used only when accepting all certificates is switched on in the configuration.
        /// </summary>
        /// <param name="sender">not used.</param>
        /// <param name="certificate">not important</param>
        /// <param name="chain">not important</param>
        /// <param name="sslPolicyErrors">the errors found by the platform's certificate validation.</param>
        /// <returns>true if the platform's certificate validation reported no errors.</returns>
        private static bool ServerCertificateValidationCallback(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors sslPolicyErrors)
        {
            // Returns true only when the platform's own certificate validation reported no errors.
            return sslPolicyErrors == SslPolicyErrors.None;
        }

        private void TryWindowsLogon(IUserService userService, bool overwriteSession)
        {
            var userIdentity = GetWindowsUserIdentity(overwriteSession);
            Log.LogInfo("ProjectRepositoryConnector::Connect: Trying to log on as windows user {0}, unconditional={1}, protocol={2}.", userIdentity.UserId, userIdentity.UnconditionalLogOn, userIdentity.LogOnProtocol);
            // Overwrites any session already stored, without logging the old one off.
            _projectBuilderSession = userService.LogOnWithWindowsAuthentication(LogonProtocol, overwriteSession);
        }

        private void TryTaLogon(IUserService userService, bool overwriteSession, string username, string password)
        {
            var userIdentity = GetUserIdentity(overwriteSession, username, password);
            // Only the user name is logged; the password stays inside userIdentity.
            Log.LogInfo("ProjectRepositoryConnector::Connect: Trying to log on with username {0}, unconditional={1}, protocol={2}.", userIdentity.UserId, userIdentity.UnconditionalLogOn, userIdentity.LogOnProtocol);
            // On failure the SDK throws and the previous session is kept; Connect maps the fault.
            _projectBuilderSession = userService.LogOnWithPassword(userIdentity);
        }

        /// <summary>
        /// Returns Current Session.
        /// </summary>
        /// <returns>The current session.</returns>
        internal Session GetSession()
        {
            // May be null; callers must handle the disconnected state.
            return _projectBuilderSession;
        }

        /// <summary>
        /// Construct the validation service.
        /// </summary>
        /// <returns><see cref="ITotalAgilityValidationService"/> with data</returns>
        public ITotalAgilityValidationService GetValidationService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            // Every factory below builds a new service on each call with the session held right
            // now. A later Connect or Disconnect does not update services already returned.
            return new Services.TotalAgilityValidationService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
        }

        /// <summary>
        /// Construct the default value service.
        /// </summary>
        /// <returns><see cref="IDefaultValueService"/> with data</returns>
        public IDefaultValueService GetDefaultValueService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            return new Services.DefaultValueService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
        }

        /// <summary>
        /// Construct the new samples service.
        /// </summary>
        /// <returns><see cref="INewSamplesService"/> with data</returns>
        public INewSamplesService GetNewSamplesService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            return new Services.NewSamplesService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
        }

        /// <summary>
        /// Construct the project information service.
        /// </summary>
        /// <returns><see cref="IProjectInformationService"/> with data</returns>
        public IProjectInformationService GetProjectInformationService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            return new Services.ProjectInformationService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
        }

        /// <summary>
        /// Construct the project transfer (upload only) service.
        /// </summary>
        /// <returns><see cref="IProjectTransferService"/> with data</returns>
        public IProjectTransferService GetProjectTransferService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            // The transfer service gets its own new project information service, built with the
            // same session and endpoint.
            return new Services.ProjectTransferService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType }, GetProjectInformationService());
        }

        /// <summary>
        /// Construct the category service.
        /// </summary>
        /// <returns><see cref="ITotalAgilityCategoriesService"/> with data</returns>
        public ITotalAgilityCategoriesService GetTotalAgilityCategoryService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            return new Services.TotalAgilityCategoriesService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
        }

        /// <summary>
        /// Construct the project-locker service.
        /// </summary>
        /// <returns><see cref="IProjectLockerService"/> with data</returns>
        public IProjectLockerService GetProjectLockerService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            return new Services.ProjectLockerService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
        }

        /// <summary>
        /// Construct the transformation configuration service.
        /// </summary>
        /// <returns><see cref="Services.ITransConfService"/> with data</returns>
        public Services.ITransConfService GetCaptureConfigurationService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            var tcs = new Services.TransConfService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            return tcs;
        }

        /// <summary>
        /// Construct the licensing service.
        /// </summary>
        /// <returns><see cref="ILicensingService"/> with data</returns>
        public ILicensingService GetLicensingService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            var ls = new Services.LicensingService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            return ls;
        }

        /// <summary>
        /// Construct the asset service.
        /// </summary>
        /// <returns><see cref="IAssetService"/> with data</returns>
        public IAssetService GetAssetService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            var ls = new Services.AssetService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            return ls;
        }

        /// <summary>
        /// Construct the source control service.
        /// </summary>
        /// <returns><see cref="ISourceControlService"/> with data</returns>
        public ISourceControlService GetSourceControlService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            var sourceControlService = new Services.SourceControlService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            return sourceControlService;
        }

        /// <summary>
        /// Construct the product upgrade service.
        /// </summary>
        /// <returns><see cref="IProductUpgradeService"/> with data</returns>
        public IProductUpgradeService GetProductUpgradeService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            var productUpgradeService = new Services.ProductUpgradeService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            return productUpgradeService;
        }

        /// <summary>
        /// Construct the AI service.
        /// </summary>
        /// <returns><see cref="IAIService"/> with data</returns>
        public IAIService GetAIService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            var aiService = new Services.AIService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType });
            return aiService;
        }

        /// <summary>
        /// Construct the OCR service.
        /// </summary>
        /// <returns><see cref="IOcrService"/> with data</returns>
        public IOcrService GetOcrService()
        {
            var sdkServicesLocation = GetSdkServicesLocation();
            // The OCR service is given a licensing service of its own, created here.
            var ocrService = new Services.OcrService(_projectBuilderSession, new TotalAgilityEndpointConfiguration { ServiceLocation = sdkServicesLocation, EndpointType = _installationType }, GetLicensingService());
            return ocrService;
        }

        /// <summary>
        /// Get the SDK services location (use custom or read from the app.config otherwise).
        /// </summary>
        /// <returns>Returns a <see cref="String"/> value of SdkServiceLocation</returns>
        internal string GetSdkServicesLocation()
        {
            // A non-empty fixed location always wins over app.config.
            if (!string.IsNullOrEmpty(_fixedServiceLocation))
            {
                return _fixedServiceLocation;
            }

            // Returns null when the key is absent from appSettings.
            return ConfigurationManager.AppSettings[TaServicesConfigKey];
        }
    }
}
