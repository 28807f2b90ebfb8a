/*
 * Forwards TotalAgility capture configuration, process, server and business rule calls, each with
 * the session id of the session given at construction. Every method is a single pass-through to
 * one of four service clients created from the same endpoint. Nothing is converted or cached here,
 * except that a ProjectStatus is cast to short when a group is saved.
 */
using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Processes;
using Agility.Sdk.Model.Resources;
using Agility.Sdk.Model.Users;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.TransConf.Repository.Interface;
using Agility.Sdk.Model.Capture.Formatting;
using Agility.Sdk.Model.Categories;
using Agility.Sdk.Model.BusinessRules;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    /// <summary>
    /// Excluded from code coverage measurement.
    /// </summary>
    [System.Diagnostics.CodeAnalysis.ExcludeFromCodeCoverage]
    internal class TransConfService : ITransConfService
    {
        /// <summary>
        /// Only SessionId is used, and it is read from the session on each call rather than stored.
        /// </summary>
        private readonly Session _projectBuilderSession;
        private readonly ICaptureConfigurationService _captureConfigurationService;
        private readonly IProcessService _totalAgilityProcessService;
        private readonly IServerService _serverService;
        private readonly IBusinessRuleService _businessRuleService;

        /// <summary>
        /// All four clients come from TotalAgilityServiceFactory with the same endpoint, and the
        /// session is stored as given.
        /// </summary>
        public TransConfService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpoint)
        {
            _projectBuilderSession = projectBuilderSession;
            _captureConfigurationService = TotalAgilityServiceFactory.GetConfigurationService(endpoint);
            _totalAgilityProcessService = TotalAgilityServiceFactory.GetProcessService(endpoint);
            _serverService = TotalAgilityServiceFactory.GetServerService(endpoint);
            _businessRuleService = TotalAgilityServiceFactory.GetBusinessRuleService(endpoint);
        }

        /// <summary>
        /// ProjectStatus is cast to short to fit the service's short parameter, so its numeric
        /// value is what reaches the server.
        /// </summary>
        public void SaveClassificationGroup(ClassificationGroup classificationGroup, ProjectStatus status)
        {
            _captureConfigurationService.SaveClassificationGroup(_projectBuilderSession.SessionId, classificationGroup, (short)status);
        }
        public ClassificationGroup GetClassificationGroup(ClassificationGroupIdentity classificationGroupIdentity)
        {
            return _captureConfigurationService.GetClassificationGroup(_projectBuilderSession.SessionId, classificationGroupIdentity);
        }
        /// <summary>
        /// Applies the same status cast as SaveClassificationGroup.
        /// </summary>
        public void SaveDocumentGroup(DocumentGroup documentGroup, ProjectStatus status)
        {
            _captureConfigurationService.SaveDocumentGroup(_projectBuilderSession.SessionId, documentGroup, (short)status);
        }

        public DocumentGroup GetDocumentGroup(DocumentGroupIdentity docGroupIdentity)
        {
            return _captureConfigurationService.GetDocumentGroup(_projectBuilderSession.SessionId, docGroupIdentity);
        }

        public void UnlockDocumentGroup(DocumentGroupIdentity documentGroupIdentity)
        {
            _captureConfigurationService.UnlockDocumentGroup(_projectBuilderSession.SessionId, documentGroupIdentity);
        }

        /// <summary>
        /// Calls the forcing variant, whereas UnlockDocumentGroup calls the plain unlock.
        /// </summary>
        public void ForceUnlockDocumentGroup(DocumentGroupIdentity documentGroupIdentity)
        {
            _captureConfigurationService.ForceUnlockDocumentGroup(_projectBuilderSession.SessionId, documentGroupIdentity);
        }

        public void UnlockClassificationGroup(ClassificationGroupIdentity classificationGroupIdentity)
        {
            _captureConfigurationService.UnlockClassificationGroup(_projectBuilderSession.SessionId, classificationGroupIdentity);
        }

        /// <summary>
        /// Returns the FormatterIdentity that the service gives back for the added formatter.
        /// </summary>
        public FormatterIdentity AddFieldFormatter(FieldFormatter fieldFormatter)
        {
            return _captureConfigurationService.AddFieldFormatter(_projectBuilderSession.SessionId, fieldFormatter);
        }

        public FieldFormatter GetFieldFormatter(FormatterIdentity formatterIdentity)
        {
            return _captureConfigurationService.GetFieldFormatter(_projectBuilderSession.SessionId, formatterIdentity);
        }

        /// <summary>
        /// Takes the Agility SDK CategoryIdentity, not the TransConf one, and lists the formatter
        /// summaries of that category.
        /// </summary>
        public FormatterSummaryCollection GetFieldFormatters(Agility.Sdk.Model.Categories.CategoryIdentity cateogryIdentity)
        {
            return _captureConfigurationService.GetFieldFormatters(_projectBuilderSession.SessionId, cateogryIdentity);
        }

        public ProcessIdentity SaveProcess(Process process, SaveProcessOptions saveProcessOptions)
        {
            return _totalAgilityProcessService.SaveProcess(_projectBuilderSession.SessionId, process, saveProcessOptions);
        }

        /// <summary>
        /// Takes the same inputs as SaveProcess but returns a SavedProcess instead of only the
        /// ProcessIdentity.
        /// </summary>
        public SavedProcess SaveProcess2(Process process, SaveProcessOptions saveProcessOptions)
        {
            return _totalAgilityProcessService.SaveProcess2(_projectBuilderSession.SessionId, process, saveProcessOptions);
        }

        /// <summary>
        /// The resource identity and force flag are passed through unchanged.
        /// </summary>
        public void UnlockProcess(ProcessIdentity processIdentity, ResourceIdentity resourceIdentity, bool force)
        {
            _totalAgilityProcessService.UnlockProcess(_projectBuilderSession.SessionId, processIdentity, resourceIdentity, force);
        }

        /// <summary>
        /// Asks the server service for its server id under this session.
        /// </summary>
        public string GetCurrentServerId()
        {
            return _serverService.GetServerId(_projectBuilderSession.SessionId);
        }
           
        /// <summary>
        /// The filter is passed to the business rule client as is.
        /// </summary>
        public BusinessRuleSummaryCollection GetBusinessRules(BusinessRuleFilter businessRuleFilter)
        {
            return _businessRuleService.GetBusinessRules(_projectBuilderSession.SessionId, businessRuleFilter);
        }

        public BusinessRule GetBusinessRule(BusinessRuleIdentity businessRuleIdentity)
        {
            return _businessRuleService.GetBusinessRule(_projectBuilderSession.SessionId, businessRuleIdentity);
        }
    }
}
