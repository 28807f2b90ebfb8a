/*
 * Describes one batch action session record: the session's product, machine, module, user,
 * station, batch and site, followed by counters of documents, pages, folders and classification
 * changes, timing figures, batch status, session-type flags, and job and classification group
 * identifiers. Child data such as batch fields, folders and document statuses is not held in
 * properties but passed through Get/Set list method pairs. Like IBatchEdit, it implements
 * IColumnInfo and IBatchActionData, so both record kinds share the action id, the messages count
 * and the column-metadata operations.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    /// <summary>
    /// Shares IBatchActionData with IBatchEdit, so code that needs only BatchActionId or
    /// MessagesCount can take either record.
    /// </summary>
    public interface IKcBatchAction : IColumnInfo, IBatchActionData
    {
        #region Properties

        /// <summary>
        /// IBatchField and IFolder each carry an int KcBatchActionKey of the same name, which is
        /// the link from their rows back to this record.
        /// </summary>
        int KcBatchActionKey { get; set; }

        string KcBatchActionId { get; set; }

        int EtlJobKey { get; set; }

        /// <summary>
        /// Apart from SessionEventType and SessionEndDatetime, the Session* members match those of
        /// IBatchEdit by name and type.
        /// </summary>
        int SessionProductId { get; set; }

        string SessionMachineName { get; set; }

        int SessionEventType { get; set; }

        string SessionModule { get; set; }

        string SessionModuleId { get; set; }

        string SessionKcUser { get; set; }

        string SessionKcUserFullname { get; set; }

        int SessionUserType { get; set; }

        string SessionStationId { get; set; }

        string SessionBatchName { get; set; }

        string SessionBatchDescr { get; set; }

        int SessionBatchPriority { get; set; }

        /// <summary>
        /// The session's bounds are split between SessionEndDatetime here and SessionStartTime
        /// further down, both DateTime, while IBatchEdit has only a single ActionDatetime.
        /// </summary>
        DateTime SessionEndDatetime { get; set; }

        string SessionKcBatchId { get; set; }

        string SessionBatchClass { get; set; }

        string SessionBatchClassDescr { get; set; }
        
        string SessionSiteName { get; set; }
        
        int SessionSiteId { get; set; }
        
        /// <summary>
        /// The Ch* counters are plain int, so the contract cannot express an absent count, unlike
        /// MessagesCount, which is Nullable&lt;int&gt;.
        /// </summary>
        int ChSumDocsCreatedNum { get; set; }

        int ChSumDocsDeletedNum { get; set; }

        int ChSumDocsCompletedNum { get; set; }

        int ChSumPagesDeletedNum { get; set; }

        int ChSumPagesReplacedNum { get; set; }

        int ChSumPagesScannedTotalNum { get; set; }

        int ChTsfDocsUnclassfiedNum { get; set; }

        int ChTsfBatchRuleFailNum { get; set; }

        int ChTsfBatchProblemsNum { get; set; }

        int ChTsfFolderRuleFailNum { get; set; }

        int ChTsfFolderProblemsNum { get; set; }

        int ChTsfDocRuleFailNum { get; set; }

        int ChTsfDocProblemsNum { get; set; }

        int ChTsfFoldersMergedNum { get; set; }

        int ChTsfFoldersSplitNum { get; set; }

        int ChTsfFoldersCreatedNum { get; set; }

        int ChTsfFoldersDeletedNum { get; set; }

        int ChTsfSepCorrectSplitNum { get; set; }

        int ChTsfSepWrongSplitNum { get; set; }

        int ChTsfSepMissingSplitNum { get; set; }

        int ChTsfConfClassesChNum { get; set; }

        int ChTsfSuggClassesChNum { get; set; }

        int ChTsfSuggClassesAcNum { get; set; }

        int PerfTsfTimeClassSepMs { get; set; }

        DateTime SessionStartTime { get; set; }

        int PerfSumKeyStrokesNum { get; set; }

        /// <summary>
        /// Staging columns that the ETL agent maps; messages no longer carry them.
        /// </summary>
        string StatusNextModule { get; set; }
        string StatusNextModuleId { get; set; }
        /// <summary>
        /// These two counters sit apart from the other ChSum* and Perf* members but are ordinary
        /// int members of the same contract.
        /// </summary>
        int ChSumChFormTypesNum { get; set; }
        int PerfSumSessionDurSec { get; set; }

        /// <summary>
        /// The Status* block describes the batch itself: creation time, user and station, an int
        /// state code, and loose page, document and page counts.
        /// </summary>
        DateTime StatusBatchCreationTime { get; set; }

        string StatusBatchCreationUser { get; set; }

        string StatusBatchCreationStation { get; set; }

        int StatusBatchState { get; set; }

        int StatusLoosePagesNum { get; set; }

        int StatusDocumentsNum { get; set; }

        int StatusPagesNum { get; set; }

        /// <summary>
        /// The STypeIs* flags are separate bools, and nothing in the contract keeps them mutually
        /// exclusive, so several may be true for one session.
        /// </summary>
        bool STypeIsRecognition { get; set; }

        bool STypeIsValidation { get; set; }

        bool STypeIsClassification { get; set; }

        bool STypeIsCorrection { get; set; }

        bool STypeIsDocreview { get; set; }

        bool STypeIsAttended { get; set; }

        /// <summary>
        /// These counts are declared separately from ChSumDocsCreatedNum and
        /// ChSumPagesScannedTotalNum, and the contract does not relate them.
        /// </summary>
        int PagesAddedNum { get; set; }

        int DocsAddedNum { get; set; }

        string JobId { get; set; }
        string ActivityInstanceId { get; set; }
        /// <summary>
        /// NodeId and EmbeddedProcessCount are short, the only 16-bit members here, so their values
        /// must fit in -32768..32767.
        /// </summary>
        short NodeId { get; set; }
        short EmbeddedProcessCount { get; set; }
        /// <summary>
        /// All the ClassificationGroup* members are strings, including the version and the ids.
        /// </summary>
        string ClassificationGroupName { get; set; }
        string ClassificationGroupVersion { get; set; }
        string ClassificationGroupId { get; set; }
        string ClassificationGroupCategoryName { get; set; }
        string ClassificationGroupCategoryId { get; set; }

        #endregion Properties

        #region Methods

        /// <summary>
        /// Gets the batch fields.
        /// </summary>
        List<IBatchField> GetBatchFieldList();

        /// <summary>
        /// Sets the list.
        /// </summary>
        /// <param name="list">The list to set.</param>
        void SetBatchFieldList(List<IBatchField> list);

        /// <summary>
        /// Gets the Folders.
        /// </summary>
        List<IFolder> GetFolderList();

        /// <summary>
        /// Sets the list.
        /// </summary>
        /// <param name="list">The list to set.</param>
        void SetFolderList(List<IFolder> list);

        /// <summary>
        /// Gets the StatusKcDoc list.
        /// </summary>
        List<IStatusKcDoc> GetStatusKcDocList();

        /// <summary>
        /// Sets the list.
        /// </summary>
        /// <param name="list">The list to set.</param>
        void SetStatusKcDocList(List<IStatusKcDoc> list);
        #endregion Methods
    }
}
