/*
 * Describes one batch-edit session record: session identity, batch, user, station and site data,
 * ETL job linkage, and six typed lists of change details reached through Get/Set method pairs
 * rather than properties. Implementers also get the column-metadata operations of IColumnInfo and
 * the batch action id and messages count of IBatchActionData.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    /// <summary>
    /// Shares IBatchActionData with IKcBatchAction, so code that only needs BatchActionId or
    /// MessagesCount can accept either record kind.
    /// </summary>
    public interface IBatchEdit : IColumnInfo, IBatchActionData
    {
        #region Properties
        /// <summary>
        /// Each IChangeDetails*Act contract carries an int BatchEditKey of the same name and type,
        /// which lets its rows point back to this key.
        /// </summary>
        int BatchEditKey { get; set; }

        string BatchEditId { get; set; }

        int EtlJobStatus { get; set; }

        int EtlJobKey { get; set; }

        int SessionProductId { get; set; }

        string SessionMachineName { get; set; }

        string SessionModule { get; set; }

        string SessionModuleId { get; set; }

        string SessionKcUser { get; set; }

        string SessionKcUserFullname { get; set; }

        int SessionUserType { get; set; }

        string SessionStationId { get; set; }

        string SessionBatchName { get; set; }

        string SessionBatchDescr { get; set; }

        int SessionBatchPriority { get; set; }
        string SessionKcBatchId { get; set; }

        string SessionBatchClass { get; set; }

        string SessionBatchClassDescr { get; set; }

        string SessionSiteName { get; set; }

        int SessionSiteId { get; set; }

        /// <summary>
        /// Specifies when this session was initiated.
        /// </summary>
        DateTime ActionDatetime { get; set; }

        #endregion Properties

        #region Methods
        /// <summary>
        /// Lists come in Get/Set pairs, one pair for each of the six change-detail kinds: document,
        /// page, batch, folder, general and field.
        /// </summary>
        List<IChangeDetailsDocAct> GetChangeDetailsDocActList();

        void SetChangeDetailsDocActList(List<IChangeDetailsDocAct> list);

        List<IChangeDetailsPageAct> GetChangeDetailsPageActList();

        void SetChangeDetailsPageActList(List<IChangeDetailsPageAct> list);

        List<IChangeDetailsBatchAct> GetChangeDetailsBatchActList();

        void SetChangeDetailsBatchActList(List<IChangeDetailsBatchAct> list);

        List<IChangeDetailsFolderAct> GetChangeDetailsFolderActList();

        void SetChangeDetailsFolderActList(List<IChangeDetailsFolderAct> list);

        List<IChangeDetailsGeneralAct> GetChangeDetailsGeneralActList();

        void SetChangeDetailsGeneralActList(List<IChangeDetailsGeneralAct> list);

        List<IChangeDetailsFieldAct> GetChangeDetailsFieldActList();

        void SetChangeDetailsFieldActList(List<IChangeDetailsFieldAct> list);
        #endregion Methods
    }
}
