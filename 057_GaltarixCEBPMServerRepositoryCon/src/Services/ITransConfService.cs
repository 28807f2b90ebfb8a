using Agility.Sdk.Model.BusinessRules;
using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Capture.Formatting;
using Agility.Sdk.Model.Categories;
using Agility.Sdk.Model.Processes;
using Agility.Sdk.Model.Resources;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    /// <summary>
    /// Session-free counterpart of the wrapping services; callers pass no session id here, unlike
    /// the IProcessService methods with the same names.
    /// </summary>
    public interface ITransConfService
    {
        /// <summary>
        /// Save classification group
        /// </summary>
        void SaveClassificationGroup(ClassificationGroup classificationGroup, Galtarix.TransConf.Repository.Interface.ProjectStatus status);

        /// <summary>
        /// get classification group
        /// </summary>
        ClassificationGroup GetClassificationGroup(ClassificationGroupIdentity docGroupIdentity);

        /// <summary>
        /// Save Dcoument group
        /// </summary>
        void SaveDocumentGroup(DocumentGroup documentGroup, Galtarix.TransConf.Repository.Interface.ProjectStatus status);

        /// <summary>
        /// Get document group
        /// </summary>
        DocumentGroup GetDocumentGroup(DocumentGroupIdentity docGroupIdentity);

        /// <summary>
        /// Unlock a document group
        /// </summary>
        void UnlockDocumentGroup(DocumentGroupIdentity documentGroupIdentity);

        /// <summary>
        /// Force Unlock a document group
        /// </summary>
        void ForceUnlockDocumentGroup(DocumentGroupIdentity documentGroupIdentity);

        /// <summary>
        /// Unlock a classfication/project group
        /// </summary>
        void UnlockClassificationGroup(ClassificationGroupIdentity classificationGroupIdentity);

        /// <summary>
        /// Add field formatter
        /// </summary>
        FormatterIdentity AddFieldFormatter(FieldFormatter fieldFormatter);

        /// <summary>
        /// Get field formatter
        /// </summary>
        FieldFormatter GetFieldFormatter(FormatterIdentity formatterIdentity);

        /// <summary>
        /// Get Field formatter semmary collection
        /// </summary>
        FormatterSummaryCollection GetFieldFormatters(CategoryIdentity cateogryIdentity);

        /// <summary>
        /// Save capture process
        /// </summary>
        ProcessIdentity SaveProcess(Process process, SaveProcessOptions saveProcessOptions);

        /// <summary>
        /// Save capture process
        /// </summary>
        SavedProcess SaveProcess2(Process process, SaveProcessOptions saveProcessOptions);

        /// <summary>
        /// Unlock cpature process
        /// </summary>
        void UnlockProcess(ProcessIdentity processIdentity, ResourceIdentity resourceIdentity, bool force);

        /// <summary>
        /// Returns the id of the server this service is currently connected to.
        /// </summary>
        string GetCurrentServerId();

        /// <summary>
        /// Returns summaries only; use GetBusinessRule with an identity to load a full rule.
        /// </summary>
        BusinessRuleSummaryCollection GetBusinessRules(BusinessRuleFilter businessRuleFilter);

        BusinessRule GetBusinessRule(BusinessRuleIdentity businessRuleIdentity);

    }
}
