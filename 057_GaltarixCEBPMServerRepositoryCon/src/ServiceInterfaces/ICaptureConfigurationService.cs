/*
 * Wrapping service for capture configuration, where every call takes a session id first. It covers
 * online learning samples of a folder given by id (chunked or whole download, count, reset,
 * deletion of downloaded samples and a cap), document and classification groups (save, get, list,
 * unlock and force unlock), field formatters per category, and a document type's XML form.
 */
using Agility.Sdk.Model.Assets;
using Agility.Sdk.Model.Categories;
using Agility.Sdk.Model.Processes;
using Agility.Sdk.Model.Users;
using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Capture.Formatting;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface ICaptureConfigurationService : IWrappingService
    {
        /// <summary>
        /// Unlike GetNewSamples, this call also takes restart, maxSize and maxDocs, and returns one
        /// byte array per call.
        /// </summary>
        byte[] GetNewSampleChunk(string sessionId, string onlineLearningFolderId, bool restart, int maxSize, int maxDocs);
        byte[] GetNewSamples(string sessionId, string onlineLearningFolderId);
        int AvailableNewSamples(string sessionId, string onlineLearningFolderId);
        int ResetNewSamples(string sessionId, string onlineLearningFolderId);
        int DeleteDownloadedNewSamples(string sessionId, string onlineLearningFolderId);
        void UpdateMaxNewSamples(string sessionId, string onlineLearningFolderId, int maxNewSamples);
        /// <summary>
        /// TransConfService passes a ProjectStatus cast to short as i, both here and in
        /// SaveClassificationGroup.
        /// </summary>
        void SaveDocumentGroup(string sessionId, DocumentGroup docGroup, short i);
        DocumentGroup GetDocumentGroup(string sessionId, DocumentGroupIdentity documentGroupIdentity);
        DocumentGroupSummaryCollection GetDocumentGroups(string sessionId, DocumentGroupFilter documentGroupFilter);
        void UnlockDocumentGroup(string sessionId, DocumentGroupIdentity documentGroupIdentity);
        void DeleteDocumentGroup(string sessionId, DocumentGroupIdentity documentGroupIdentity, bool b);
        void SaveClassificationGroup(string sessionId, ClassificationGroup clsGroup, short i);
        ClassificationGroup GetClassificationGroup(string sessionId, ClassificationGroupIdentity clsGroupIdentity);
        /// <summary>
        /// Force variants sit beside the plain unlocks, and TransConfService forwards
        /// ForceUnlockDocumentGroup with its stored session id.
        /// </summary>
        void ForceUnlockDocumentGroup(string sessionId, DocumentGroupIdentity documentGroupIdentity);
        void UnlockClassificationGroup(string sessionId, ClassificationGroupIdentity classificationGroupIdentity);
        void ForceUnlockClassificationGroup(string sessionId, ClassificationGroupIdentity classificationGroupIdentity);
        FormatterIdentity AddFieldFormatter(string sessionId, FieldFormatter fieldFormatter);
        FieldFormatter GetFieldFormatter(string sessionId, FormatterIdentity formatterIdentity);
        Agility.Sdk.Model.Capture.Formatting.FormatterSummaryCollection GetFieldFormatters(string sessionId, CategoryIdentity cateogryIdentity);
        /// <summary>
        /// Takes the Agility SDK DocumentTypeIdentity, not the TransConf one, and returns the type
        /// as an XML string.
        /// </summary>
        string GetDocumentTypeAsXml(string sessionId, Agility.Sdk.Model.Capture.DocumentTypeIdentity documentTypeIdentity);
    }
}
