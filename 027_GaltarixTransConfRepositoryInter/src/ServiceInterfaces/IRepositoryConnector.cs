using System;

namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// Represents a RepositoryConnector that allows you to request access to
    /// project repository specific services.
    /// </summary>
    public interface IRepositoryConnector
    {
        /// <summary>
        /// Sets the endpoints that the repository uses to connect to the TotalAgility server. 
        /// This includes:
        ///     -Project service endpoint
        /// </summary>
        void SetTotalAgilityEndpoint(string endpoint);

        /// <summary>
        /// Initializes a session based off of Windows authentication and will connect to a TotalAgility
        /// server based off of the end point set with SetTotalAgilityEndpoint.
        /// </summary>
        /// <param name="overwriteSession">Indicates if an existing session should be overwritten
        /// if it already exists.</param>
        void Connect(bool overwriteSession);

        /// <summary>
        /// Initializes a session based off of username/password authentication and will connect to a 
        /// TotalAgility server based off of the end point set with SetTotalAgilityEndpoint.
        /// </summary>
        /// <param name="overwriteSession">Indicates if an existing session should be overwritten
        /// if it already exists.</param>
        void Connect(bool overwriteSession, string username, string password);

        /// <summary>
        /// Initializes a session with an existing session ID. You will not see a session established on the server.
        /// </summary>
        /// <param name="sessionId">User session id</param>
        void Connect(string sessionId);

        /// <summary>
        /// Disconnects the connector from the server and deletes the current session ID.
        /// </summary>
        void Disconnect();

        /// <summary>
        /// Returns if the connector is still connected
        /// </summary>
        bool IsConnected();

        /// <summary>
        /// Returns the username of the current user in UTF8
        /// </summary>
        string CurrentUser();

        /// <summary>
        /// Returns the ID of the current user in UTF8
        /// </summary>
        string CurrentUserId();

        /// <summary>
        /// This retrieves the TotalAgility server version information.
        /// </summary>
        Version GetCurrentTaServerVersion();

        /// <summary>
        /// This retrieves the minimum TransformationDesigner.exe version required to use this interface.
        /// </summary>
        Version GetMinimumTdVersion();

        /// <summary>
        /// This retrieves the help documentation URL from the server
        /// </summary>
        string GetHelpURL();

        /// <summary>
        /// SetTotalAgilityEndpoint and Connect are expected to be called before any getter below;
        /// otherwise NotConnected is the matching error.
        /// </summary>
        ServerSettings GetServerSettings();

        /// <summary>
        /// The services below each come from the current session. After Disconnect they are
        /// expected to fail with NotConnected or InvalidSessionError.
        /// </summary>
        ITotalAgilityValidationService GetValidationService();

        IDefaultValueService GetDefaultValueService();

        INewSamplesService GetNewSamplesService();

        IProjectInformationService GetProjectInformationService();

        IProjectTransferService GetProjectTransferService();

        ITotalAgilityCategoriesService GetTotalAgilityCategoryService();

        IProjectLockerService GetProjectLockerService();

        ILicensingService GetLicensingService();

        IAssetService GetAssetService();

        ISourceControlService GetSourceControlService();

        IProductUpgradeService GetProductUpgradeService();

        IAIService GetAIService();

        IOcrService GetOcrService();
    }
}
