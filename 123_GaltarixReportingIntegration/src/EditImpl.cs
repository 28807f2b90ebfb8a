/*
 * Records document, page, folder, field and session actions as change-detail records and sends
 * them to the reporting caller under the name "BatchEdit". Each public action method builds one or
 * more records through the Create*Action helpers. These stamp a server-adjusted UTC time, the
 * current interactive flag and a per-instance sequence number, then hand the records to
 * ProcessAction. ProcessAction either wraps them in a fresh batch header and sends them at once,
 * or appends them to a shared pending batch that SendPendingChanges later sends and replaces. The
 * pending batch and its counter are guarded by one lock, and Logon skips that path and sends
 * straight away.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.Integration.Internal;
using Galtarix.Reporting.Integration.Internal.Interfaces;
using Galtarix.Reporting.Integration.DTO;
using Galtarix.Reporting.Common;
using System.Globalization;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// An implementation of the IEdit interface
    /// </summary>
    /// 
    internal class EditImpl : IEditInternal
    {
        /// <summary>
        /// Session data copied into every batch header by FillBatchEdit; Logon and Logoff write its
        /// user fields back.
        /// </summary>
        private ISessionInfo _info;
        /// <summary>
        /// May be null; then the batch fields of each header stay unset, and CreateDocument and
        /// ScanPage keep their first action code.
        /// </summary>
        private IBatchInfo _batch;
        /// <summary>
        /// Collects actions while instant transfer is off and is replaced by a freshly filled batch
        /// after each send, so it is only read or swapped while holding _lockPending.
        /// </summary>
        private IBatchEdit _pendingActions;

        /// <summary>
        /// Counts actions appended to _pendingActions since it was last created, one per record, so
        /// a split that queues two records adds 2.
        /// </summary>
        private int _numPendingActions;
        private DTOFactory _factory;
        /// <summary>
        /// Lock object used only by GetSequenceNum around _sequence_num.
        /// </summary>
        private string _lockSequence = "lockSequence";
        /// <summary>
        /// Guards _pendingActions and _numPendingActions as a pair, so a send never sees a list and
        /// counter that disagree.
        /// </summary>
        private readonly object _lockPending = new object();

        //sequence number for dataset lines
        private int _sequence_num;

        //difference between times (of remote server machine)
        TimeSpan _serverTimeDiff;

        /// <summary>
        /// Receives every transmission, instant, pending or logon; assigned a new ReportingCaller
        /// in the constructor.
        /// </summary>
        protected IReportingCaller _reportingCaller;

        /// <summary>
        /// Copied into each record when it is created, so changing it affects only records built
        /// afterwards.
        /// </summary>
        private bool _isInteractive;
        /// <summary>
        /// Read by ProcessAction on every call; turning it on does not flush actions already
        /// pending, which still need SendPendingChanges.
        /// </summary>
        private bool _isInstantTransfer;

        internal EditImpl(ISessionInfo sessionInfo, IBatchInfo batch, TimeSpan serverTimeDiff)
        {
            _info = sessionInfo;
            _batch = batch;
            _factory = new DTOFactory();

            _serverTimeDiff = serverTimeDiff;
            // FillBatchEdit reads _info, _batch, _serverTimeDiff and _factory, so it must run
            // after they are assigned; a null sessionInfo makes it throw here.
            _pendingActions = _factory.CreateBatchEdit();
            FillBatchEdit(_pendingActions);
            _reportingCaller = new ReportingCaller();
        }

        /// <summary>
        /// get sequence number
        /// </summary>
        /// <returns></returns>
        private int GetSequenceNum()
        {
            // Numbers start at 1 for each instance and rise by one per record: after three records
            // the next one gets 4.
            int res = 0;
            // The increment and the read happen under the same lock, so two threads never receive
            // the same number.
            lock (_lockSequence)
            {
                _sequence_num++;
                res = _sequence_num;
            }
            return res;
        }

        private void FillBatchEdit(IBatchEdit obj)
        {
            // Without a batch, the batch fields keep whatever defaults the factory gave the new
            // object.
            if (_batch != null)
            {
                obj.SessionBatchClass = _batch.Class;
                obj.SessionBatchName = _batch.Name;
                // Batch id is lowercased with the invariant culture, matching the lowercasing of
                // document and page ids; a null Id makes ToLower throw.
                obj.SessionKcBatchId = _batch.Id.ToLower(CultureInfo.InvariantCulture);
                obj.SessionBatchClassDescr = _batch.ClassDescription;
                obj.SessionBatchDescr = _batch.Description;
                obj.SessionBatchPriority = _batch.Priority;
            }

            obj.SessionKcUser = _info.UserId;
            obj.SessionKcUserFullname = _info.UserName;
            // The header time is taken when the header is filled, not when it is sent, so a
            // pending batch carries its creation time: UtcNow 10:00:00 with a difference of +5 s
            // gives 10:00:05.
            obj.ActionDatetime = DateTime.UtcNow + _serverTimeDiff; ;
            obj.SessionUserType = (int)_info.UserType;
            obj.SessionMachineName = _info.MachineName;
            obj.SessionModule = _info.ModuleName;
            // Falls back to the module name when ModuleId is null or empty, so a session with only
            // a module name reports that name in both fields.
            obj.SessionModuleId = string.IsNullOrEmpty(_info.ModuleId) ? _info.ModuleName : _info.ModuleId;
            obj.SessionSiteName = _info.SiteName;
            obj.SessionSiteId = _info.SiteId;
            obj.SessionStationId = _info.Station;
            obj.SessionProductId = (int)_info.ProductId;
            // A new GUID per header gives each sent batch its own id, whether it came from instant
            // mode, the pending path or Logon.
            obj.BatchEditId = Guid.NewGuid().ToString();
        }

        /// <summary>
        /// Same server-adjusted clock as the header, so record and header times are directly
        /// comparable.
        /// </summary>
        private DateTime GetTime()
        {
            return DateTime.UtcNow + _serverTimeDiff; ;
        }

        /// <summary>
        /// Session-level records with no document, page or folder id; used only by Logon and
        /// Logoff.
        /// </summary>
        private IChangeDetailsGeneralAct CreateGenericAction(int actType)
        {
            IChangeDetailsGeneralAct act = _factory.CreateChangeDetailsGeneralAct();
            act.ActionDatetime = GetTime();
            act.ActionType = actType;
            act.IsInteractive = this.IsInteractive;
            act.SequenceNum = GetSequenceNum();
            return act;
        }

        private IChangeDetailsDocAct CreateDocAction(int actType, string id, string reason)
        {
            IChangeDetailsDocAct act = _factory.CreateChangeDetailsDocAct();
            act.ActionDatetime = GetTime();
            act.ActionType = actType;
            // Null or empty ids are passed through as they are, because ToLower on null would
            // throw; others are lowercased, so "DOC1" and "doc1" produce the same DocId.
            act.DocId = string.IsNullOrEmpty(id) ? id : id.ToLower(CultureInfo.InvariantCulture);
            act.IsInteractive = this.IsInteractive;
            act.SequenceNum = GetSequenceNum();
            act.Comments = reason;
            return act;
        }

        private IChangeDetailsDocAct CreateDocAction(int actType, string id)
        {
            return CreateDocAction(actType, id, string.Empty);
        }

        /// <summary>
        /// Both ids are lowercased under the same null-or-empty rule as CreateDocAction; a null
        /// document id stays null.
        /// </summary>
        private IChangeDetailsPageAct CreatePageAction(int actType, string idPage, string idDoc)
        {
            IChangeDetailsPageAct act = _factory.CreateChangeDetailsPageAct();
            act.ActionDatetime = GetTime();
            act.ActionType = actType;
            act.DocId = string.IsNullOrEmpty(idDoc) ? idDoc : idDoc.ToLower(CultureInfo.InvariantCulture);
            act.PageId = string.IsNullOrEmpty(idPage) ? idPage : idPage.ToLower(CultureInfo.InvariantCulture);
            act.IsInteractive = this.IsInteractive;
            act.SequenceNum = GetSequenceNum();
            return act;
        }

        private IChangeDetailsFolderAct CreateFolderAction(int actType, string idFolder, string comment)
        {
            IChangeDetailsFolderAct act = _factory.CreateChangeDetailsFolderAct();
            act.ActionDatetime = GetTime();
            act.ActionType = actType;
            // Folder ids are stored exactly as given, without lowercasing.
            act.FolderId = idFolder;
            act.IsInteractive = this.IsInteractive;
            act.SequenceNum = GetSequenceNum();
            act.Comments = comment;
            return act;
        }

        private IChangeDetailsFolderAct CreateFolderAction(int actType, string idFolder)
        {
            return CreateFolderAction(actType, idFolder, string.Empty);
        }

        /// <summary>
        /// The row id and the field and column names are stored unchanged; only the document id is
        /// lowercased.
        /// </summary>
        private IChangeDetailsFieldAct CreateFieldAction(int actType, string idDocument, string fieldName, string columnName, int rowId)
        {
            IChangeDetailsFieldAct act = _factory.CreateChangeDetailsFieldAct();
            act.ActionDatetime = GetTime();
            act.ActionType = actType;
            act.FieldName = fieldName;
            act.FieldColumnName = columnName;
            act.DocId = string.IsNullOrEmpty(idDocument) ? idDocument : idDocument.ToLower(CultureInfo.InvariantCulture);
            act.RowId = rowId;
            act.IsInteractive = this.IsInteractive;
            act.SequenceNum = GetSequenceNum();
            return act;
        }

        private void AddAction(IBatchEdit parent, object action)
        {
            // The checks run in a fixed order and the first matching interface wins; an object
            // that matches none of them is ignored without error.
            if (action is IChangeDetailsBatchAct)
            {
                // Each branch reads the list, appends and stores it back, so the record lands in
                // the batch whether the getter returns the stored list or a copy.
                List<IChangeDetailsBatchAct> list = parent.GetChangeDetailsBatchActList();
                list.Add((IChangeDetailsBatchAct)action);
                parent.SetChangeDetailsBatchActList(list);
                return;
            }

            if (action is IChangeDetailsDocAct)
            {
                List<IChangeDetailsDocAct> list = parent.GetChangeDetailsDocActList();
                list.Add((IChangeDetailsDocAct)action);
                parent.SetChangeDetailsDocActList(list);
                return;
            }

            if (action is IChangeDetailsPageAct)
            {
                List<IChangeDetailsPageAct> list = parent.GetChangeDetailsPageActList();
                list.Add((IChangeDetailsPageAct)action);
                parent.SetChangeDetailsPageActList(list);
                return;
            }

            if (action is IChangeDetailsFolderAct)
            {
                List<IChangeDetailsFolderAct> list = parent.GetChangeDetailsFolderActList();
                list.Add((IChangeDetailsFolderAct)action);
                parent.SetChangeDetailsFolderActList(list);
                return;
            }

            if (action is IChangeDetailsFieldAct)
            {
                List<IChangeDetailsFieldAct> list = parent.GetChangeDetailsFieldActList();
                list.Add((IChangeDetailsFieldAct)action);
                parent.SetChangeDetailsFieldActList(list);
                return;
            }

            if (action is IChangeDetailsGeneralAct)
            {
                List<IChangeDetailsGeneralAct> list = parent.GetChangeDetailsGeneralActList();
                list.Add((IChangeDetailsGeneralAct)action);
                parent.SetChangeDetailsGeneralActList(list);
            }
        }

        /// <summary>
        /// The counter and the list are changed together under the pending lock.
        /// SendPendingChanges decides whether to send from this counter, not from the lists.
        /// </summary>
        private void AddPendingAction(object action)
        {
            // Counting and appending happen under one lock, so SendPendingChanges cannot swap the
            // batch between the two steps.
            lock (_lockPending)
            {
                _numPendingActions++;
                AddAction(_pendingActions, action);
            }
        }

        private void ProcessAction(object da, object da2)
        {
            // Instant mode builds a new header per call with its own GUID and time, and sends da
            // and da2 together in one transmission. It never touches the pending batch or its
            // counter, so these records are not sent again by SendPendingChanges.
            if (this._isInstantTransfer)
            {
                //only send now the data for this action
                IBatchEdit tmpBatch = _factory.CreateBatchEdit();
                FillBatchEdit(tmpBatch);
                if (da != null)
                {
                    AddAction(tmpBatch, da);
                }
                if (da2 != null)
                {
                    AddAction(tmpBatch, da2);
                }
                var tenantData = SessionInfoExtensions.GetTenantData(_info);
                _reportingCaller.SendData("BatchEdit", tmpBatch, _info.AppId, tenantData.Item1, tenantData.Item2);
                return;
            }

            // Null arguments are skipped, so single-record callers pass null for da2 without
            // adding to the counter.
            if (da != null)
                AddPendingAction(da);
            if (da2 != null)
                AddPendingAction(da2);

        }

        #region IEdit Members

        public bool IsInteractive
        {
            get
            {
                return _isInteractive;
            }
            set
            {
                _isInteractive = value;
            }
        }

        /// <summary>
        /// InstantTransfer puts the action right into the datapipe instead of batching it.
        /// This is for end of field edits, or possibly very high count data transfer
        /// </summary>
        public bool IsInstantTransfer
        {
            get
            {
                return _isInstantTransfer;
            }
            set
            {
                this._isInstantTransfer = value;
            }
        }

        public void SendPendingChanges()
        {
            // This check, the send and the reset below run under the lock that AddPendingAction takes.
            lock (_lockPending)
            {
                // If SendData throws, the batch and the counter stay as they were, and the next
                // call sends the same records again.
                if (this._pendingActions != null && this._numPendingActions > 0)
                {
                    var tenantData = SessionInfoExtensions.GetTenantData(_info);
                    _reportingCaller.SendData("BatchEdit", this._pendingActions, _info.AppId, tenantData.Item1, tenantData.Item2);
                    // The new header takes its user, time and GUID from the current _info, so a
                    // user changed by Logon appears only in batches started after this point.
                    this._pendingActions = _factory.CreateBatchEdit();
                    this.FillBatchEdit(this._pendingActions);
                    this._numPendingActions = 0;
                }
            }
        }

        public void MoveDocument(string id, IList<string> pages, string actionId)
        {
            // The document action code is passed down as parentEventType, so each page record's
            // parameters point back to this document event.
            IChangeDetailsDocAct da = this.CreateDocAction(20002, id);
            ProcessAction(da, null);
            if (pages != null)
            {
                foreach (string movedPage in pages)
                {
                    this.MovePage(movedPage, id, actionId, 20002);
                }
            }
        }

        public void MoveDocumentOut(string id, IList<string> pages)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20018, id);
            ProcessAction(da, null);
            // The page records carry no serialized parameters; a null page list records only the
            // document action.
            this.CreatePageActionsForPages(pages, id, 10015);
        }

        public void MoveDocumentIn(string id, IList<string> pages)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20019, id);
            ProcessAction(da, null);
            this.CreatePageActionsForPages(pages, id, 10016);
        }

        public void CopyDocument(string idOrig, string idNew, IList<string> newPages)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20013, idNew);
            ProcessAction(da, null);
            if (newPages != null)
            {
                foreach (string tmp in newPages)
                {
                    // Page records are tied to the new document id, one per page in list order.
                    IChangeDetailsPageAct dap = this.CreatePageAction(10013, tmp, idNew);
                    this.ProcessAction(dap, null);
                }
            }
        }

        public void RejectDocument(string id, string rejectNote, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20007, id);
            // The reject note and the caller's action id go into separate fields of the same
            // record.
            da.RejectNote = rejectNote;
            da.Comments = actionId;
            this.ProcessAction(da, null);
        }

        public void UnrejectDocument(string id, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20008, id);
            da.Comments = actionId;
            this.ProcessAction(da, null);
        }

        public void DeleteDocument(string id, IList<string> deletedPages, bool completeProcessing, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20003, id);
            da.Comments = actionId;
            this.ProcessAction(da, null);
            if (deletedPages != null)
            {
                // Page positions are zero-based in list order, so pages ["a","b"] are recorded at
                // positions 0 and 1.
                int i = 0;
                foreach (string tmp in deletedPages)
                {
                    this.DeletePage(tmp, id, i++, actionId, 20003);
                }
            }
            // The completion record is created after the page deletions, so its sequence number
            // follows theirs.
            if (completeProcessing)
                this.MarkAsCompleted(id, actionId);
        }

        public void DeleteDocumentByRetention(string id, int pageCount, string actionId)
        {
            // Two records are produced in order: the retention parameters first, then a plain
            // delete record with the action id, with consecutive sequence numbers unless another
            // thread records in between.
            IChangeDetailsDocAct da = this.CreateDocAction(20026, id);

            var param = new DeleteDocumentByRetentionParameters { BatchActionId = actionId, PageCount = pageCount };
            da.Comments = SerializationUtils.SerializeObject(param);
            this.ProcessAction(da, null);

            da = this.CreateDocAction(20003, id);
            da.Comments = actionId;
            this.ProcessAction(da, null);
        }

        public void MarkAsCompleted(string id, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20025, id);
            da.Comments = actionId;
            // This flag is set only here, so completion is marked by its own record rather than by
            // the delete or export record.
            da.IsProcessingCompleted = true;
            this.ProcessAction(da, null);
        }

        public void CreateDocument(string id)
        {
            // The action code depends only on whether a batch was supplied to the constructor.
            IChangeDetailsDocAct da = this.CreateDocAction(_batch == null ? 20001 : 20016, id);
            this.ProcessAction(da, null);
        }

        void CreatePageActionsForPages(IList<string> MovedPages, string docId, int pageAction)
        {
            if (MovedPages != null)
            {
                foreach (string id in MovedPages)
                {
                    IChangeDetailsPageAct dap = this.CreatePageAction(pageAction, id, docId);
                    this.ProcessAction(dap, null);
                }
            }
        }

        public void SplitDocument(string idOrig, string idNew, IList<string> movedPages, string actionId)
        {
            // da is created before da2, so the original document's record gets the lower sequence
            // number; in instant mode both go out in one transmission.
            IChangeDetailsDocAct da = this.CreateDocAction(20014, idOrig);
            da.OtherDocId = idNew;
            IChangeDetailsDocAct da2 = this.CreateDocAction(20005, idNew);
            this.ProcessAction(da, da2);

            // movedPages is iterated without a null check, so a null list throws after the two
            // document records have already been processed.
            foreach (string id in movedPages)
            {
                this.MovePage(id, idNew, actionId, 20014);
            }

        }

        public void SplitDocument(string idOrig, string idNew, IList<string> movedPages, string rangesOfPages, string actionId, int originalDocumentSystemClassified = -1)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20014, idOrig);
            da.OtherDocId = idNew;
            IChangeDetailsDocAct da2 = this.CreateDocAction(20005, idNew);
            da2.OtherDocId = idOrig;
            da2.RejectNote = rangesOfPages;
            // First() throws on an empty list (InvalidOperationException) or a null one
            // (ArgumentNullException) before anything is processed; the default of -1 is passed
            // through unchanged.
            var param = new CreateDocumentBySplitParameters { BatchActionId = actionId, SplitPageId = movedPages.First(), OriginalDocumentSystemClassified = originalDocumentSystemClassified };
            da2.Comments = SerializationUtils.SerializeObject(param);

            this.ProcessAction(da, da2);


            foreach (string id in movedPages)
            {
                this.MovePage(id, idNew, actionId, 20014);
            }

        }

        public void MergeDocument(string idRemoved, string idRemaining, IList<string> movedPages, string rangesOfPages, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20006, idRemoved);
            da.OtherDocId = idRemaining;
            da.RejectNote = rangesOfPages;
            var param = new MergeParameters { BatchActionId = actionId };
            // With no moved pages, FirstPageId is set to the literal text "Not set" rather than
            // left null.
            if (movedPages != null && movedPages.Count > 0)
                param.FirstPageId = movedPages.First();
            else
                param.FirstPageId = "Not set";
            da.Comments = SerializationUtils.SerializeObject(param);

            IChangeDetailsDocAct da2 = this.CreateDocAction(20015, idRemaining);
            this.ProcessAction(da, da2);

            if (movedPages != null)
            {
                foreach (string id in movedPages)
                {
                    // Each page move carries the merge code as parentEventType, tying it to the
                    // record of the removed document.
                    this.MovePage(id, idRemaining, actionId, 20006);
                }
            }

        }

        public void DeleteDocumentFieldRow(string idDocument, string fieldName, int rowId, string actionId)
        {
            // A row deletion is recorded as a document action with the field name and row
            // serialized into Comments, not as a field action.
            var param = new DeleteFieldRowParameters { FieldName = fieldName, RowId = rowId, BatchActionId = actionId };
            string content = SerializationUtils.SerializeObject(param);
            IChangeDetailsDocAct dafield = this.CreateDocAction(50001, idDocument, content);
            this.ProcessAction(dafield, null);
        }

        public void ChangeFieldValue(string idDocument, string fieldName, string columnName, int rowId, string oldValue, string newValue, string actionId)
        {
            // The old and new values are stored as given, so equal values still produce a record.
            IChangeDetailsFieldAct da = this.CreateFieldAction(60002, idDocument, fieldName, columnName, rowId);
            da.OldValue = oldValue;
            da.NewValue = newValue;
            da.Comments = actionId;
            this.ProcessAction(da, null);
        }

        public void PagesMoved(string sourceDocId, string destDocId, string rangesOfPages, string actionId)
        {
            // Only a single document record is written here; no per-page records are created.
            IChangeDetailsDocAct da = this.CreateDocAction(20024, sourceDocId);
            da.OtherDocId = destDocId;
            da.RejectNote = rangesOfPages;
            da.Comments = actionId;
            this.ProcessAction(da, null);
        }

        public void ExportDocument(string id, string exportConnector, string exportedId, bool completeProcessing, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20004, id);
            da.ExportConnector = exportConnector;
            da.ExportDocId = exportedId;
            da.Comments = actionId;
            this.ProcessAction(da, null);

            // The completion record follows the export record, in the same order as in
            // DeleteDocument.
            if (completeProcessing)
                this.MarkAsCompleted(id, actionId);
        }

        public void ChangeSuggestedClass(string id, string previousTypeId, string previousTypeVersion, string newTypeId, string newTypeVersion, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20009, id);
            // Shares its parameter type with ChangeConfidentClass; only the action code tells the
            // two apart.
            var param = new ClassChangeParameters { NewTypeId = newTypeId, OldTypeId = previousTypeId, NewTypeVersion = newTypeVersion, OldTypeVersion = previousTypeVersion, BatchActionId = actionId };
            da.Comments = SerializationUtils.SerializeObject(param);
            this.ProcessAction(da, null);
        }


        public void AcceptSuggestedClass(string id, string documentTypeId, string documentTypeVersion, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20010, id);
            var param = new AcceptedClassParameters { TypeId = documentTypeId, TypeVersion = documentTypeVersion, BatchActionId = actionId };
            da.Comments = SerializationUtils.SerializeObject(param);
            this.ProcessAction(da, null);
        }

        public void ManualFieldsChanged(string id, int numberOfFields, int numberoOfKeystrokes, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(60001, id);
            // Forces the interactive flag for this record only, whatever the IsInteractive
            // property holds.
            da.IsInteractive = true;
            var param = new ManualFieldsChangedParameters { FieldsChanged = numberOfFields, Keystrokes = numberoOfKeystrokes, BatchActionId = actionId };
            da.Comments = SerializationUtils.SerializeObject(param);
            this.ProcessAction(da, null);
        }

        public void DocumentSystemClassified(string id, string oldTypeId, string oldTypeVersion, string newTypeId, string newTypeVersion, double confidence, string actionId)
        {
            // The confidence is serialized as a double next to the old and new type ids.
            IChangeDetailsDocAct da = this.CreateDocAction(20023, id);
            var param = new SystemClassifiedParameters { Confidence = confidence, NewTypeId = newTypeId, OldTypeId = oldTypeId, NewTypeVersion = newTypeVersion, OldTypeVersion = oldTypeVersion, BatchActionId = actionId };
            da.Comments = SerializationUtils.SerializeObject(param);
            this.ProcessAction(da, null);
        }

        public void ChangeConfidentClass(string id, string previousTypeId, string previousTypeVersion, string newTypeId, string newTypeVersion, string actionId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20011, id);
            var param = new ClassChangeParameters { NewTypeId = newTypeId, OldTypeId = previousTypeId, NewTypeVersion = newTypeVersion, OldTypeVersion = previousTypeVersion, BatchActionId = actionId };
            da.Comments = SerializationUtils.SerializeObject(param);
            this.ProcessAction(da, null);
        }

        public void ChangeFormType(string id)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20012, id);
            this.ProcessAction(da, null);
        }

        public void GeneralDocAction(int actionId, string docId)
        {
            // The caller's action code is used as is, with no check against the codes used
            // elsewhere.
            IChangeDetailsDocAct da = this.CreateDocAction(actionId, docId);
            this.ProcessAction(da, null);
        }

        public void GeneralDocAction(int docActionId, string docId, int pageActionId, IList<string> pages)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(docActionId, docId);
            this.ProcessAction(da, null);
            // Page records are created after the document record, so their sequence numbers follow
            // it.
            this.CreatePageActionsForPages(pages, docId, pageActionId);
        }

        public void GeneralPageAction(int actionId, string pageId, string docId)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(actionId, pageId, docId);
            this.ProcessAction(da, null);
        }

        public void MovePage(string id, string docId, string actionId, int parentEventType = -1)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10002, id, docId);

            // The default parentEventType of -1 is the value used when the move is not part of a
            // document-level action.
            var param = new MovePageParameters { BatchActionId = actionId, ParentEventType = parentEventType };
            da.Comments = SerializationUtils.SerializeObject(param);
            this.ProcessAction(da, null);
        }

        public void MovePageOut(string id)
        {
            // The null document id stays null through CreatePageAction's null-or-empty check.
            IChangeDetailsPageAct da = this.CreatePageAction(10015, id, null);
            this.ProcessAction(da, null);
        }

        public void MovePageIn(string id)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10016, id, null);
            this.ProcessAction(da, null);
        }

        public void DeletePage(string id, string docId, int pagePosition, string actionId, int parentEventType = -1)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10003, id, docId);

            // The position is stored in the parameters; it is not checked against the document's
            // pages.
            var param = new DeletePageParameters { BatchActionId = actionId, PagePosition = pagePosition, ParentEventType = parentEventType };
            da.Comments = SerializationUtils.SerializeObject(param);
            this.ProcessAction(da, null);
        }

        public void CopyPage(string idOrig, string idNew, string docId)
        {
            // Only the new page id is recorded, under the given document.
            IChangeDetailsPageAct da = this.CreatePageAction(10008, idNew, docId);
            this.ProcessAction(da, null);
        }

        public void RotatePage(string id, string docId)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10009, id, docId);
            this.ProcessAction(da, null);
        }

        public void RejectPage(string id, string rejectNote, string docId, string actionId)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10010, id, docId);
            da.Comments = actionId;
            da.RejectNote = rejectNote;
            this.ProcessAction(da, null);
        }

        public void ScanPage(string id, string docId)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10013, id, docId);
            // The code is replaced after creation, so the time and sequence number were already
            // assigned by CreatePageAction.
            if (_batch != null)
            {
                da.ActionType = 10001;
            }
            this.ProcessAction(da, null);
        }

        public void AnnotatePage(string id, string docId)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10014, id, docId);
            this.ProcessAction(da, null);
        }

        public void ReplacePage(string id, string docId)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10007, id, docId);
            this.ProcessAction(da, null);
        }

        public void UnrejectPage(string id, string docId, string actionId)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10011, id, docId);
            da.Comments = actionId;
            this.ProcessAction(da, null);
        }

        public void RedactPage(string id, string docId)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10012, id, docId);
            this.ProcessAction(da, null);
        }


        public void OverrideDocumentProblem(string docId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20021, docId);
            this.ProcessAction(da, null);
        }

        public void RestoreDocumentProblem(string docId)
        {
            IChangeDetailsDocAct da = this.CreateDocAction(20022, docId);
            this.ProcessAction(da, null);
        }

        public void OverrideFolderProblem(string folderId)
        {
            // Folder problem records go through CreateFolderAction, which leaves Comments set to
            // string.Empty.
            IChangeDetailsFolderAct da = this.CreateFolderAction(40005, folderId);
            this.ProcessAction(da, null);
        }

        public void RestoreFolderProblem(string folderId)
        {
            IChangeDetailsFolderAct da = this.CreateFolderAction(40006, folderId);
            this.ProcessAction(da, null);
        }

        public void DeleteAnnotation(string docId, string pageId)
        {
            // The argument order differs from the call: CreatePageAction takes the page id first.
            IChangeDetailsPageAct da = this.CreatePageAction(10017, pageId, docId);
            this.ProcessAction(da, null);
        }

        public void MaskPage(string pageId, string docId)
        {
            IChangeDetailsPageAct da = this.CreatePageAction(10018, pageId, docId);
            this.ProcessAction(da, null);
        }

        public void Logon(string UserId, string UserName, bool bSuccessfulLogon)
        {
            // Success and failure get different codes. A separate header is built so the record
            // names the user logging on rather than the session user, and it is sent at once
            // whatever IsInstantTransfer holds.
            IChangeDetailsGeneralAct da = this.CreateGenericAction(bSuccessfulLogon ? 1 : 2);
            IBatchEdit be = _factory.CreateBatchEdit();
            this.FillBatchEdit(be);
            be.SessionKcUser = UserId;
            be.SessionKcUserFullname = UserName;
            be.ActionDatetime = DateTime.UtcNow + _serverTimeDiff;
            this.AddAction(be, da);
            var tenantData = SessionInfoExtensions.GetTenantData(_info);
            _reportingCaller.SendData("BatchEdit", be, _info.AppId, tenantData.Item1, tenantData.Item2);
            // The session user is changed only after the send and only on success, so a failed
            // logon leaves _info untouched; headers of batches already pending keep the earlier
            // user.
            if (bSuccessfulLogon)
            {
                this._info.UserId = UserId;
                this._info.UserName = UserName;
            }
        }

        public void Logoff()
        {
            // Logoff goes through ProcessAction, so in batched mode the record waits in the
            // pending batch, whose header still names the user it was filled with. Clearing _info
            // below does not change that header.
            IChangeDetailsGeneralAct da = this.CreateGenericAction(0);
            this.ProcessAction(da, null);
            this._info.UserId = "";
            this._info.UserName = "";
        }
        #endregion
    }
}
