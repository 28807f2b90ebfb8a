/*
 * Asks the capture document service to create an online learning folder for the caller's session
 * and returns the name it reports. The method first checks for a session. It then builds an
 * on-premise endpoint configuration whose service location comes from the SdkServicesLocation
 * application setting and gets a document service from the factory with it. Entry and exit are
 * traced through the shared logger's trace source.
 */
using System;
using System.Diagnostics;
using Agility.Sdk.Model.Users;
using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
using Galtarix.TransConf.Repository.Interface;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    using System.Configuration;
    using ServiceInterfaces;

    internal class OnlineLearningFolderCreation
    {
        #region Constants

        /// <summary>
        /// Taken from the shared logger so these trace events go through the same source as its
        /// other output.
        /// </summary>
        private static readonly TraceSource TraceSource = Logger.GetTransConfLogger().Source;

        #endregion

        #region Methods

        /// <summary>
        /// Creates a folder in the system's Autonomy (also known as Intelligent Classification) queue.
        /// </summary>
        /// <param name="maxSamples">Documents that equal or exceed this number of samples are automatically learned.</param>
        /// <param name="projectBuilderSession">The current login session.</param>
        /// <returns>The new folder in the system's Autonomy queue.</returns>
        public static string CreateOnlineLearningFolder(int maxSamples, Session projectBuilderSession)
        {
            TraceSource.TraceEvent(TraceEventType.Information, 1,
                                   "CreateOnlineLearningFolder({0}): Enter", maxSamples);

            // A missing session fails with a LoginRequired repository exception before any service
            // is contacted.
            if (projectBuilderSession == null)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.LoginRequired, null);
            }

            var totalAgilityEndpointConfiguration = new TotalAgilityEndpointConfiguration();

            totalAgilityEndpointConfiguration.EndpointType = TotalAgilityEndpointType.OnPremise;
            // When the setting is absent, AppSettings yields null and null becomes the service
            // location.
            totalAgilityEndpointConfiguration.ServiceLocation = ConfigurationManager.AppSettings["SdkServicesLocation"];

            ICaptureDocumentService captureDocumentService = TotalAgilityServiceFactory.GetDocumentService(totalAgilityEndpointConfiguration);

            string onlineQueueName;

            try
            {
                onlineQueueName = captureDocumentService.CreateOnlineLearningFolder(projectBuilderSession.SessionId, maxSamples);
            }
            catch (Exception)
            {
                throw;
            }

            // Written only after a successful call; an exception from the service skips the exit
            // trace.
            TraceSource.TraceEvent(TraceEventType.Information, 1,
                                   "CreateOnlineLearningFolder({0}): Exit", maxSamples);
            return onlineQueueName;
        }

        #endregion
    }
}
