using System;
using System.Collections.Generic;
using System.Collections.Concurrent;
using System.Globalization;
using System.Reflection;
using System.Linq;
using DTO = Galtarix.Reporting.Integration.DTO;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.Integration.Internal;
using Galtarix.Reporting.Integration.Internal.Interfaces;
using Galtarix.Reporting.Integration.API;
using Galtarix.Reporting.Integration.Logging;
using Galtarix.Reporting.Integration.Internal.AzureTransport;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// Implements both the session interface and the edit interface, so GetEditSession hands back
    /// this same object and edits made through it update the same statistics that Close reports.
    /// </summary>
    internal class BatchSession : IBatchSession, IEdit
    {
        /// <summary>
        /// Records each public call with its method and arguments; the summary constructor assigns
        /// a new tracker again, so each instance has its own.
        /// </summary>
        private readonly CallTracker _tracker = new CallTracker();

        /// <summary>
        /// Opens a live session. When createNewBatch is true, it first measures the offset between
        /// database time and client UTC, because Initialize passes _serverTimeDiff into the edit
        /// implementation and stores the shifted open time. Example: database time 10:00:05 and
        /// client UTC 10:00:00 give +5 s, so a timeOpen of 10:00:00 becomes 10:00:05. When
        /// createNewBatch is false, the offset stays TimeSpan.Zero.
        /// </summary>
        internal BatchSession(ISessionInfo sessionInfo, IBatchInfo batch, DateTime timeOpen, ISessionType sessType, bool createNewBatch)
        {
            if (createNewBatch)
            {
                var tenant = sessionInfo.GetTenantData();
                // If no tenant is found, no database time is queried and the offset remains zero.
                var ten = TenantInformation.GetTenant(tenant.Item1, tenant.Item2);
                if (ten != null)
                {
                    _serverTimeDiff = TAEnvSender.GetDatabaseTime(ten) - DateTime.UtcNow;
                }
            }
            // The shift happens before Initialize, so _sessionStart and every batch action
            // reported below use server-aligned time.
            timeOpen = timeOpen + _serverTimeDiff;
            Initialize(sessionInfo, batch, timeOpen, sessType);
            if (createNewBatch)
            {
                // A new batch is reported as created before it is reported as opened or resumed,
                // and both actions carry the same timestamp; each report increments SendsCount.
                ReportBatchAction(EditActions.CreateBatch, timeOpen);
            }
            // Attended sessions report OpenBatch and unattended ones report ResumeBatch; this
            // reads _isAttended, which Initialize has just copied from sessType.
            ReportBatchAction(_isAttended ? EditActions.OpenBatch : EditActions.ResumeBatch, timeOpen);
        }

        /// <summary>
        /// Rebuilds a session from a summary written by SerializeBatchSummary. No database query is
        /// made and no batch action is reported; counters, maps and the message count are restored
        /// instead. Collections are first set to empty instances, then replaced by the summary's
        /// collections once Initialize has run.
        /// </summary>
        internal BatchSession(IBatchSummary batchSummary)
        {
            _tracker = new CallTracker();
            _docsStats = new ConcurrentDictionary<string, DocStats>();
            _docsClsfModes = new ConcurrentDictionary<string, bool>();
            _fldExtractModes = new ConcurrentDictionary<string, bool>();
            _fldSystemAssigned = new ConcurrentDictionary<string, bool>();
            _fldCopiedFrom = new ConcurrentDictionary<string, string>();
            _deletedDocuments = new List<IDocument>();
            _pagesMovedInUnLinked = new HashSet<string>();
            _pagesMovedOutUnLinked = new HashSet<string>();
            _pages = new HashSet<string>();
            // This fresh id is replaced by the saved one a few lines below, before Initialize, so
            // the caller and edit implementation built there keep sending under the original batch
            // action id.
            _batchActionId = Guid.NewGuid().ToString();
            // The saved offset is restored before Initialize, so the edit implementation is built
            // with it.
            _serverTimeDiff = new TimeSpan(batchSummary.ServerTimeDifferenceTicks);

            // Rebuilds the session-type flags from the summary, so Initialize copies the same
            // attended/classification/validation settings the serialized session had.
            var sessType = Reporting.CreateSessionType();
            sessType.IsAttended = batchSummary.IsAttendent;
            sessType.IsManualAndSystemExtraction = batchSummary.IsManualAndSystemExtraction;
            sessType.IsAutomaticClassification = batchSummary.IsAutomaticClassification;
            sessType.IsCorrection = batchSummary.IsCorrection;
            sessType.IsRecognition = batchSummary.IsRecognition;
            sessType.IsValidation = batchSummary.IsValidation;
            _batchActionId = batchSummary.BatchActionId;

            // SessionStartTime was serialized from _sessionStart, which already includes the
            // server offset, so it is passed on without being shifted again.
            Initialize(batchSummary.SessionInfo, batchSummary.BatchInfo, batchSummary.SessionStartTime, sessType);
            // Initialize has just created a new edit implementation whose counter starts fresh;
            // restoring it here keeps message numbering continuous across serialization.
            _editImpl.SendsCount = batchSummary.MessagesCount;
            _confClassesChanged = batchSummary.ConfidentClassesChanged;
            _isDocReview = batchSummary.IsDocumentReview;
            _keyStrokes = batchSummary.Keystrokes;
            _rules = batchSummary.StartReviewInfo;
            _suggClassesAccepted = batchSummary.SuggestedClassesAccepted;
            _suggClassesChanged = batchSummary.SuggestedClassesChanged;
            _timeInClassSep = batchSummary.TimeInClassSeparation;
            _docsClsfModes = batchSummary.DocumentClassifyModes;
            _docsStats = batchSummary.DocsStats;
            _fldExtractModes = batchSummary.FieldExtractModes;
            _fldSystemAssigned = batchSummary.FieldSystemAssigned;
            _fldCopiedFrom = batchSummary.FieldCopiedFromDocuments;
            _pagesMovedInUnLinked = batchSummary.PagesMovedInUnLinked;
            _pagesMovedOutUnLinked = batchSummary.PagesMovedOutUnLinked;
            _deletedDocuments = batchSummary.DeletedDocuments;
            _rules = batchSummary.StartReviewInfo;
            _separation = batchSummary.EndReviewInfo;
            _serverTimeDiff = new TimeSpan(batchSummary.ServerTimeDifferenceTicks);
        }

        /// <summary>
        /// Time spent in class separation. Close reports it as PerfTsfTimeClassSepMs only when it
        /// is greater than zero.
        /// </summary>
        public int TimeInClassSep
        {
            get { return _timeInClassSep; }
            set { _timeInClassSep = value; }
        }
        public IBatchInfo BatchInfo { get { return _batch; } }
        /// <summary>
        /// These two flags are stored on _editImpl, not here; note that the private Close forces
        /// IsInstantTransfer to true.
        /// </summary>
        public bool IsInteractive { get { return _editImpl.IsInteractive; } set { _editImpl.IsInteractive = value; } }
        public bool IsInstantTransfer { get { return _editImpl.IsInstantTransfer; } set { _editImpl.IsInstantTransfer = value; } }

        internal ISessionInfo SessionInfo { get { return _info; } }
        internal DateTime TimeOpen { get { return _sessionStart; } }
        internal bool IsAttended { get { return _isAttended; } }
        internal bool IsAutomaticClassification { get { return _isClassify; } }
        internal bool IsCorrection { get { return _isCorrection; } }
        internal bool IsRecognition { get { return _isRecognition; } }
        internal bool IsValidation { get { return _isValidation; } }
        internal IRules StartReviewInfo { get { return _rules; } }
        internal ISeparation EndReviewInfo { get { return _separation; } }
        internal int ConfidentClassesChanged { get { return _confClassesChanged; } }
        internal ConcurrentDictionary<string, DocStats> DocsStats { get { return _docsStats; } }
        internal bool IsDocumentReview { get { return _isDocReview; } }
        internal int Keystrokes { get { return _keyStrokes; } }
        internal int SuggestedClassesAccepted { get { return _suggClassesAccepted; } }
        internal int SuggestedClassesChanged { get { return _suggClassesChanged; } }
        internal int TimeInClassSeparation { get { return _timeInClassSep; } }
        /// <summary>
        /// Count of distinct page ids in non-deleted documents, computed by AddInfoFromFolder
        /// during Close; before any close it is zero.
        /// </summary>
        internal int PageNum { get { return _pageNum; } }

        /// <summary>
        /// Caches whether the document's classification came from the system, for later use by
        /// SplitDocument and Close. The update is skipped only when the type id and version are
        /// both unchanged, the new id equals the fixed id literal below, and the session is not
        /// automatic classification. Only system changes are sent to _editImpl now; manual ones are
        /// just cached.
        /// </summary>
        public void UpdateDocumentType(string docId, string previousTypeId, string previousTypeVersion, string newTypeId, string newTypeVersion,
            double confidence, bool isSystemChange)
        {
            if (previousTypeId != newTypeId || newTypeVersion != previousTypeVersion 
                || newTypeId != "298D0A0CFE2342A4BB66E240E9E2967D" || IsAutomaticClassification)
            {
                // A later call for the same document overwrites the earlier mode, so the last
                // classification wins.
                _docsClsfModes[docId] = isSystemChange;
                if (isSystemChange)
                {
                    _editImpl.DocumentSystemClassified(docId, previousTypeId, previousTypeVersion, newTypeId, newTypeVersion, confidence, _batchActionId);
                }
            }
        }

        /// <summary>
        /// Marks the field as manually extracted (false) whether or not it had an entry; in
        /// manual-and-system extraction sessions, Close counts such fields as manual changes. A
        /// change event with the old and new value is sent only when allFieldChanges is set.
        /// </summary>
        public void UpdateFieldManually(IField field, string oldValue, bool allFieldChanges)
        {
            bool currentMode;
            if (_fldExtractModes.TryGetValue(field.UniqueId, out currentMode))
            {
                _fldExtractModes[field.UniqueId] = false;
            }
            else
            {
                _fldExtractModes[field.UniqueId] = false;
            }
            if (allFieldChanges)
            {
                _editImpl.ChangeFieldValue(field.DocId, field.Name, field.ColumnName, field.RowId, oldValue, field.Value, _batchActionId);
            }
        }

        /// <summary>
        /// Builds a Field that has the same name, value, column and row but the source document's
        /// id. It is used only to look up the source field's extraction mode by its UniqueId.
        /// </summary>
        public void CopyFieldFromAnotherDocument(IField field, string anotherDocId, bool allFieldChanges)
        {
            var anotherField = new Field(field.Name, field.Value, anotherDocId, field.ColumnName, field.RowId);

            bool anotherMode;
            // The copied field inherits the source mode only if the source has one recorded. If
            // the source was manual, a change event with a null old value is sent, provided
            // allFieldChanges is set.
            if (_fldExtractModes.TryGetValue(anotherField.UniqueId, out anotherMode))
            {
                _fldExtractModes[field.UniqueId] = anotherMode;
                if (!anotherMode)
                {
                    if (allFieldChanges)
                    {
                        _editImpl.ChangeFieldValue(field.DocId, field.Name, field.ColumnName, field.RowId, null, field.Value, _batchActionId);
                    }
                }
            }
            // The source document id is recorded even when no mode was found; Close copies it into
            // fld.CopiedFromDocId.
            _fldCopiedFrom[field.UniqueId] = anotherDocId;
        }

        /// <summary>
        /// Keeps any existing mode, so a field already marked manual stays manual after a later
        /// system update; only fields seen for the first time become system-extracted (true).
        /// </summary>
        public void UpdateFieldBySystem(string fieldId)
        {
            bool currentMode;
            if (_fldExtractModes.TryGetValue(fieldId, out currentMode))
            {
                _fldExtractModes[fieldId] = currentMode;
            }
            else
            {
                _fldExtractModes[fieldId] = true;
            }
        }

        /// <summary>
        /// For documents created by a split, the first default-value assignment of a field only
        /// records it in _fldSystemAssigned and returns without setting an extraction mode. In
        /// Close, such a field then gets IsSystemExtracted = 3. Later calls for the same field fall
        /// through to UpdateFieldBySystem. GetDocStatById adds a DocStats entry if none exists.
        /// </summary>
        public void UpdateFieldBySystemWithDefaultValue(IField field)
        {
            if (GetDocStatById(field.DocId).IsCreatedBySplit)
            {
                bool currentMode;
                // When TryGetValue fails, the out value defaults to false, so this condition holds
                // only when the field has no entry yet.
                if (!_fldSystemAssigned.TryGetValue(field.UniqueId, out currentMode) && !currentMode)
                {
                    _fldSystemAssigned[field.UniqueId] = true;
                    return;
                }
            }
            UpdateFieldBySystem(field.UniqueId);
        }

        /// <summary>
        /// Deleted documents come first, then the current ones; a document id can appear twice,
        /// which UniqueIdCount accounts for when counting documents. The close time is current
        /// client UTC plus the server offset.
        /// </summary>
        public void Close(BatchState state, IList<IPage> loosePages, IList<IDocument> documents, IList<IBatchField> batchFields)
        {
            List<IDocument> allDocs = new List<IDocument>(_deletedDocuments);
            if (documents != null)
            {
                allDocs.AddRange(documents);
            }
            _tracker.Log(this, MethodBase.GetCurrentMethod(), state, loosePages, documents, batchFields);
            Close(state, loosePages, allDocs, null, batchFields, DateTime.UtcNow + _serverTimeDiff);
        }

        /// <summary>
        /// Sends a BatchAbandon message carrying the current send count on the same "KCBatchAction"
        /// channel. It does not increment the counter and does not build or send the close
        /// statistics.
        /// </summary>
        public void Abandon()
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod());
            var tenant = _info.GetTenantData();
            _reportingCaller.SendData("KCBatchAction", new DTO.BatchAbandon { MessagesCount = _editImpl.SendsCount }, _info.AppId, tenant.Item1, tenant.Item2);
        }

        /// <summary>
        /// Closes the batch when some documents were not loaded. Each unchanged document is given
        /// as its id, page ids, positions and time spent, and is turned into a placeholder Document
        /// marked completed and partially filled before the shared Close runs. Null arguments are
        /// treated as empty lists.
        /// </summary>
        public void CloseWithSomeDocumentsNotChanged(BatchState state, IList<IPage> loosePages, IEnumerable<IDocument> documents,
            IList<IBatchField> batchFields, IEnumerable<DocumentPartialData> unchangedDocumentIdsWithPages )
        {
            if (documents == null)
            {
                documents = new List<IDocument>();
            }

            if (unchangedDocumentIdsWithPages == null)
            {
                unchangedDocumentIdsWithPages = new List<DocumentPartialData>();
            }

            List<IDocument> allDocs = new List<IDocument>(_deletedDocuments);
            allDocs.AddRange(documents);

            _tracker.Log(this, MethodBase.GetCurrentMethod(), state, loosePages, 
                documents, batchFields, unchangedDocumentIdsWithPages);

            if (unchangedDocumentIdsWithPages != null)
            {
                foreach (var docIdAndPageCount in unchangedDocumentIdsWithPages)
                {
                    // Throws ArgumentException before anything is sent (the call has already been
                    // logged) if an unchanged id also appears among the changed documents. Each
                    // unchanged entry is compared against every changed document.
                    if (documents.Any(d => d.Id == docIdAndPageCount.Id))
                    {
                        throw new ArgumentException("Unchanged document ids contain one of the changed document ids in parameters.");
                    }
                    // IsCompleted = true makes AddInfoFromFolder mark this document's DocStats as
                    // completed, so it counts toward ChSumDocsCompletedNum.
                    var doc = new Document(docIdAndPageCount.Id) {IsCompleted = true};
                    foreach (var pageId in docIdAndPageCount.PageIds)
                    {
                        doc.Pages.Add(new Page(pageId));
                    }
                    doc.RootFolderPosition = docIdAndPageCount.RootFolderPosition;
                    doc.SubfolderPosition = docIdAndPageCount.SubfolderPosition;
                    doc.Performance.TimeSpent = docIdAndPageCount.TimeSpent;
                    // The partially-filled flag stops AddInfoFromFolder from adding the empty
                    // deleted-field placeholder that it adds to other documents with no fields.
                    doc.__GetInternalObject().IsPartiallyFilled = true;
                    allDocs.Add(doc as IDocument);
                }
            }
            Close(state, loosePages, allDocs, null, batchFields, DateTime.UtcNow + _serverTimeDiff);
        }
        
        public void CloseTimed(BatchState state, IList<IPage> loosePages, IList<IDocument> documents, IList<IBatchField> batchFields, DateTime when)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), state, loosePages, documents, batchFields, when);
            // Like Close, this overload adds deleted documents, and it treats the given
            // time as client UTC and shifts it by the server offset.
            List<IDocument> allDocs = new List<IDocument>(_deletedDocuments);
            if (documents != null)
            {
                allDocs.AddRange(documents);
            }
            // Close converts the result with ToUniversalTime, so a when value of Local kind is
            // converted after the offset is added.
            Close(state, loosePages, allDocs, null, batchFields, when + _serverTimeDiff);
        }

        /// <summary>
        /// Captures everything the IBatchSummary constructor restores: flags, counters, statistics
        /// maps, deleted documents, the batch action id, the message count, and the server offset
        /// stored as ticks. _sessionStart is stored already shifted by the offset.
        /// </summary>
        public string SerializeBatchSummary()
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod());
            return BatchSerializer.Serialize(new BatchSummary
            {
                BatchInfo = _batch, 
                ConfidentClassesChanged = _confClassesChanged, 
                EndReviewInfo = _separation,
                IsAttendent = _isAttended, 
                IsManualAndSystemExtraction = _isManualAndSystemExtraction,
                IsAutomaticClassification = _isClassify,
                IsCorrection = _isCorrection, 
                IsDocumentReview = _isDocReview,
                IsRecognition = _isRecognition,
                IsValidation = _isValidation,
                Keystrokes = _keyStrokes, 
                SessionInfo = _info, 
                SessionStartTime = _sessionStart, 
                StartReviewInfo = _rules,
                SuggestedClassesAccepted = _suggClassesAccepted, 
                SuggestedClassesChanged = _suggClassesChanged, 
                TimeInClassSeparation = _timeInClassSep,
                DocsStats = _docsStats,
                DocumentClassifyModes = _docsClsfModes,
                FieldExtractModes = _fldExtractModes,
                FieldSystemAssigned = _fldSystemAssigned,
                FieldCopiedFromDocuments = _fldCopiedFrom,
                PagesMovedInUnLinked = _pagesMovedInUnLinked,
                PagesMovedOutUnLinked = _pagesMovedOutUnLinked,
                DeletedDocuments = _deletedDocuments,
                BatchActionId = _batchActionId,
                MessagesCount = _editImpl.SendsCount,
                ServerTimeDifferenceTicks = _serverTimeDiff.Ticks
            });
        }
        
        /// <summary>
        /// Turns on document-review reporting; Close writes the rule and problem counts from info
        /// only when each is greater than zero.
        /// </summary>
        public void StartDocumentReview(IRules info)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), info);
            _isDocReview = true;
            _rules = info;
        }

        /// <summary>
        /// Also sets the review flag, so the separation counts are reported even if
        /// StartDocumentReview was never called.
        /// </summary>
        public void EndDocumentReview(ISeparation info)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), info);
            _isDocReview = true;
            _separation = info;
        }

        public IEdit GetEditSession()
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod());
            return this;
        }

        /// <summary>
        /// Delegates the flush to the edit implementation; no local statistics change.
        /// </summary>
        public void SendPendingChanges()
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod());
            _editImpl.SendPendingChanges();
        }

        /// <summary>
        /// A move within the batch changes no document statistics.
        /// </summary>
        public void MoveDocument(string id, IList<string> pages)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, pages);
            _editImpl.MoveDocument(id, pages, _batchActionId);
        }

        /// <summary>
        /// Marks the document as moved out and sets (not adds to) its page count. In Close, a
        /// document that is also deleted counts as deleted rather than moved out, and its pages
        /// count as moved out only if PagesDeleted is 0. Example: 3 pages and no deletions add 3 to
        /// the pages-moved-out total.
        /// </summary>
        public void MoveDocumentOut(string id, IList<string> pages)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, pages);
            _editImpl.MoveDocumentOut(id, pages);
            GetDocStatById(id).IsMovedOut = true;
            if(pages != null)
            {
                GetDocStatById(id).PagesMovedOutOfBatch = pages.Count;
            }
        }

        /// <summary>
        /// Sets the moved-in flag and overwrites the page count; Close adds PagesMovedIntoBatch for
        /// every document.
        /// </summary>
        public void MoveDocumentIn(string id, IList<string> pages)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, pages);
            _editImpl.MoveDocumentIn(id, pages);            
            GetDocStatById(id).IsMovedIn = true;
            if(pages != null)
            {
                GetDocStatById(id).PagesMovedIntoBatch = pages.Count;
            }
        }

        /// <summary>
        /// The copy counts as a created document, and its pages count as created, which feeds
        /// ChSumPagesScannedTotalNum in Close.
        /// </summary>
        public void CopyDocument(string idOrig, string idNew, IList<string> newPages)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), idOrig, idNew, newPages);
            _editImpl.CopyDocument(idOrig, idNew, newPages);        
            GetDocStatById(idNew).IsCreated = true;
            if(newPages != null)
            {
                GetDocStatById(idNew).PagesCreated = newPages.Count;
            }
        }

        /// <summary>
        /// Rejecting and unrejecting are only forwarded; they change no counts.
        /// </summary>
        public void RejectDocument(string id, string rejectNote)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, rejectNote);
            _editImpl.RejectDocument(id, rejectNote, _batchActionId);
        }

        public void UnrejectDocument(string id)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id);
            _editImpl.UnrejectDocument(id, _batchActionId);
        }

        /// <summary>
        /// The document object is kept in _deletedDocuments so the close overloads still include it
        /// in the message. Page deletions are added to any earlier count for the same document, and
        /// IsDeleted moves it into docsDel in Close.
        /// </summary>
        public void DeleteDocument(IDocument doc, IList<string> deletedPages, bool completeProcessing)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), doc.Id, deletedPages);
            _deletedDocuments.Add(doc);
            _editImpl.DeleteDocument(doc.Id, deletedPages, completeProcessing, _batchActionId);
            GetDocStatById(doc.Id).IsDeleted = true;
            if (deletedPages != null)
            {
                GetDocStatById(doc.Id).PagesDeleted += deletedPages.Count;
            }
        }

        /// <summary>
        /// Adds only to the page-deletion count. The document is neither marked deleted nor kept in
        /// _deletedDocuments, so it does not reduce the document counts.
        /// </summary>
        public void DeleteDocumentByRetention(string docId, int pageCount)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), docId, pageCount);
            _editImpl.DeleteDocumentByRetention(docId, pageCount, _batchActionId);
            GetDocStatById(docId).PagesDeleted += pageCount;
        }

        /// <summary>
        /// Sends the completion event only; the completed statistic is set later, in
        /// AddInfoFromFolder, from the document's own IsCompleted flag.
        /// </summary>
        public void CompleteProcessingDocument(string id)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id);
            _editImpl.MarkAsCompleted(id, _batchActionId);
        }

        /// <summary>
        /// Counts toward ChSumDocsCreatedNum and toward the net DocsAddedNum in Close.
        /// </summary>
        public void CreateDocument(string id)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id);
            _editImpl.CreateDocument(id);      
            GetDocStatById(id).IsCreated = true;
        }

        /// <summary>
        /// IsCreatedBySplit changes later handling: default-value assignments are deferred, and
        /// fields without a mode get IsSystemExtracted = 3 in Close.
        /// </summary>
        public void SplitDocument(string idOrig, string idNew, IList<string> movedPages)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), idOrig, idNew, movedPages);
            _editImpl.SplitDocument(idOrig, idNew, movedPages, _batchActionId);            
            var docStat = GetDocStatById(idNew);
            docStat.IsCreated = true;
            docStat.IsCreatedBySplit = true;
        }

        /// <summary>
        /// Passes the original document's cached classification mode on to the split as a three-way
        /// value. With no cached entry it is -1; a cached true gives 1 and a cached false gives 0.
        /// After Close clears the cache, later splits pass -1.
        /// </summary>
        public void SplitDocument(string idOrig, string idNew, IList<string> movedPages, string rangesOfPages)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), idOrig, idNew, movedPages, rangesOfPages);

            //set document isSystemClassified if there is relevant info cached            
            int isSystemClassified = -1;
            bool isSystemClassifiedValue;
            if (_docsClsfModes.TryGetValue(idOrig, out isSystemClassifiedValue))
            {
                isSystemClassified = isSystemClassifiedValue ? 1 : 0;
            }

            _editImpl.SplitDocument(idOrig, idNew, movedPages, rangesOfPages, _batchActionId, isSystemClassified);            
            var docStat = GetDocStatById(idNew);
            docStat.IsCreated = true;
            docStat.IsCreatedBySplit = true;
        }

        /// <summary>
        /// The removed document is logged by its completion flag rather than its id. It is added to
        /// _deletedDocuments and counted as a deleted document; the moved pages are not counted.
        /// </summary>
        public void MergeDocument(IDocument removed, string idRemaining, IList<string> movedPages, string rangesOfPages)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), removed.IsCompleted, idRemaining, movedPages, rangesOfPages);
            _deletedDocuments.Add(removed);
            _editImpl.MergeDocument(removed.Id, idRemaining, movedPages, rangesOfPages, _batchActionId);
            GetDocStatById(removed.Id).IsDeleted = true;
        }

        /// <summary>
        /// Records the deleted row number per document and field name. In AddInfoFromFolder,
        /// matching field rows are flagged as deleted, or placeholder deleted rows are added when
        /// no row matched.
        /// </summary>
        public void DeleteDocumentFieldRow(string idDocument, string fieldName, int rowId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), idDocument, fieldName, rowId);
            _editImpl.DeleteDocumentFieldRow(idDocument, fieldName, rowId, _batchActionId);
            GetDeletedRowNumsById(idDocument, fieldName).Add(rowId);
        }

        /// <summary>
        /// The exported flag is set before sending. In Close it marks the document
        /// IsExportedCompletely, and in a Deleted close it causes an ExportBatch action to be
        /// reported; this overload passes completeProcessing as false.
        /// </summary>
        public void ExportDocument(string id, string exportConnector, string exportedId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, exportConnector, exportedId);
            GetDocStatById(id).IsExported = true;
            _editImpl.ExportDocument(id, exportConnector, exportedId, false, _batchActionId);
        }

        /// <summary>
        /// Page moves between documents are only forwarded; no statistics change here.
        /// </summary>
        public void PagesMoved(string sourceDocId, string destDocId, string rangesOfPages)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), sourceDocId, destDocId, rangesOfPages);
            _editImpl.PagesMoved(sourceDocId, destDocId, rangesOfPages, _batchActionId);
        }

        public void ExportDocument(string id, string exportConnector, string exportedId, bool completeProcessing)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, exportConnector, exportedId);
            GetDocStatById(id).IsExported = true;
            _editImpl.ExportDocument(id, exportConnector, exportedId, completeProcessing, _batchActionId);
        }

        /// <summary>
        /// Counts every call, including repeated calls for the same document; Close reports the
        /// total only when it is greater than zero.
        /// </summary>
        public void ChangeSuggestedClass(string id, string previousTypeId, string previousTypeVersion,
            string newTypeId, string newTypeVersion)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id);
            _editImpl.ChangeSuggestedClass(id, previousTypeId, previousTypeVersion, newTypeId, newTypeVersion, _batchActionId);
            _suggClassesChanged++;
        }

        /// <summary>
        /// Like ChangeSuggestedClass, each call adds one to the accepted-suggestion total.
        /// </summary>
        public void AcceptSuggestedClass(string id, string documentTypeId, string documentTypeVersion)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, documentTypeId, documentTypeVersion);
            _editImpl.AcceptSuggestedClass(id, documentTypeId, documentTypeVersion, _batchActionId);
            _suggClassesAccepted++;
        }

        /// <summary>
        /// Each call adds one to the confident-class-change total reported in
        /// ChTsfConfClassesChNum.
        /// </summary>
        public void ChangeConfidentClass(string id, string previousTypeId, string previousTypeVersion,
            string newTypeId, string newTypeVersion)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id);
            _editImpl.ChangeConfidentClass(id, previousTypeId, previousTypeVersion, newTypeId, newTypeVersion, _batchActionId);
            _confClassesChanged++;
        }

        /// <summary>
        /// Forwarded with no statistics update.
        /// </summary>
        public void MovePage(string id, string targetDocId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, targetDocId);
            _editImpl.MovePage(id, targetDocId, _batchActionId, -1);
        }

        /// <summary>
        /// The page id waits in an unlinked set until Close. If a closed document contains the
        /// page, the move is counted on that document and the id is removed; ids that remain are
        /// added to the total directly. Because the set ignores duplicates, repeated calls for the
        /// same page count once.
        /// </summary>
        public void MovePageOut(string id)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id);
            _editImpl.MovePageOut(id);
            _pagesMovedOutUnLinked.Add(id);
        }

        /// <summary>
        /// Handled like MovePageOut, but counted into the pages-moved-into-batch total.
        /// </summary>
        public void MovePageIn(string id)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id);
            _editImpl.MovePageIn(id);
            _pagesMovedInUnLinked.Add(id);
        }

        /// <summary>
        /// Only deletions from a document are counted; a null or empty docId (a loose page) is
        /// forwarded but not counted.
        /// </summary>
        public void DeletePage(string id, string docId, int pagePosition)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, docId);
            _editImpl.DeletePage(id, docId, pagePosition, _batchActionId, -1);
            if (!string.IsNullOrEmpty(docId))
            {
                GetDocStatById(docId).PagesDeleted++;
            }
        }

        /// <summary>
        /// A copy into a document adds one created page, which feeds ChSumPagesScannedTotalNum and
        /// PagesAddedNum.
        /// </summary>
        public void CopyPage(string idOrig, string idNew, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), idOrig, idNew, docId);
            _editImpl.CopyPage(idOrig, idNew, docId);
            if (!string.IsNullOrEmpty(docId))
            {
                GetDocStatById(docId).PagesCreated++;
            }
        }

        /// <summary>
        /// Rotation, annotation and redaction go straight to _editImpl and are not counted locally.
        /// </summary>
        public void RotatePage(string id, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, docId);
            _editImpl.RotatePage(id, docId);
        }

        public void RejectPage(string id, string rejectNote, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, rejectNote, docId);
            _editImpl.RejectPage(id, rejectNote, docId, _batchActionId);
        }

        /// <summary>
        /// Like CopyPage, a scan into a document adds one created page; loose scans are not counted
        /// here, but Close adds the loose page count to the scanned total.
        /// </summary>
        public void ScanPage(string id, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, docId);
            _editImpl.ScanPage(id, docId);
            if (!string.IsNullOrEmpty(docId))
            {
                GetDocStatById(docId).PagesCreated++;
            }
        }

        public void AnnotatePage(string id, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, docId);
            _editImpl.AnnotatePage(id, docId);
        }

        /// <summary>
        /// Replacements are counted per document and reported as ChSumPagesReplacedNum when greater
        /// than zero.
        /// </summary>
        public void ReplacePage(string id, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, docId);
            _editImpl.ReplacePage(id, docId);
            if (!string.IsNullOrEmpty(docId))
            {
                GetDocStatById(docId).PagesReplaced++;
            }
        }

        public void UnrejectPage(string id, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, docId);
            _editImpl.UnrejectPage(id, docId, _batchActionId);
        }

        public void RedactPage(string id, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), id, docId);
            _editImpl.RedactPage(id, docId);
        }

        /// <summary>
        /// Problem overrides and restores for documents and folders are forwarded with no local
        /// state.
        /// </summary>
        public void OverrideDocumentProblem(string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), docId);
            _editImpl.OverrideDocumentProblem(docId);
        }

        public void RestoreDocumentProblem(string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), docId);
            _editImpl.RestoreDocumentProblem(docId);
        }

        public void OverrideFolderProblem(string folderId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), folderId);
            _editImpl.OverrideFolderProblem(folderId);
        }

        public void RestoreFolderProblem(string folderId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), folderId);
            _editImpl.RestoreFolderProblem(folderId);
        }

        public void DeleteAnnotation(string docId, string pageId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), docId, pageId);
            _editImpl.DeleteAnnotation(docId, pageId);
        }
        
        /// <summary>
        /// The call is logged with docId before pageId; the forwarded call uses the parameter
        /// order.
        /// </summary>
        public void MaskPage(string pageId, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), docId, pageId);
            _editImpl.MaskPage(pageId, docId);
        }

        /// <summary>
        /// General document and page action ids are passed through without local bookkeeping.
        /// </summary>
        public void GeneralDocAction(int actionId, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), actionId, docId);
            _editImpl.GeneralDocAction(actionId, docId);
        }
        
        public void GeneralDocAction(int docActionId, string docId, int pageActionId, IList<string> pages)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), docActionId, docId, pageActionId, pages);
            _editImpl.GeneralDocAction(docActionId, docId, pageActionId, pages);
        }

        public void GeneralPageAction(int actionId, string pageId, string docId)
        {
            _tracker.Log(this, MethodBase.GetCurrentMethod(), actionId, pageId, docId);
            _editImpl.GeneralPageAction(actionId, pageId, docId);
        }

        /// <summary>
        /// Builds the base KCBatchAction from batch and session info; Close then fills in the end
        /// time and statistics. The batch id is lower-cased with the invariant culture. When
        /// ModuleId is empty, the module name is used in its place. SessionEventType 1 set here is
        /// overwritten with 2 in Close.
        /// </summary>
        internal IKcBatchAction CreateMainSessionData()
        {
            IKcBatchAction data = _factory.CreateKcBatchAction();
            data.SessionBatchClass = _batch.Class;
            data.SessionBatchClassDescr = _batch.ClassDescription;
            data.SessionBatchName = _batch.Name;
            data.SessionKcBatchId = _batch.Id.ToLower(CultureInfo.InvariantCulture);
            data.SessionBatchDescr = _batch.Description;
            data.SessionBatchPriority = _batch.Priority;
            data.ActivityInstanceId = _batch.ActivityInstanceId;
            data.JobId = _batch.JobId;
            data.NodeId = _batch.NodeId;
            data.EmbeddedProcessCount = _batch.EmbeddedProcessCount;
            data.ClassificationGroupName = _batch.ClassificationGroupName;
            data.ClassificationGroupVersion = _batch.ClassificationGroupVersion;
            data.ClassificationGroupId = _batch.ClassificationGroupId;
            data.ClassificationGroupCategoryName = _batch.ClassificationGroupCategoryName;
            data.ClassificationGroupCategoryId = _batch.ClassificationGroupCategoryId;
            data.SessionModule = _info.ModuleName;
            data.SessionModuleId = string.IsNullOrEmpty(_info.ModuleId) ? _info.ModuleName : _info.ModuleId;
            data.SessionKcUser = _info.UserId;
            data.SessionKcUserFullname = _info.UserName;
            data.SessionUserType = (int)_info.UserType;
            data.SessionStationId = _info.Station;
            data.SessionSiteId = _info.SiteId;
            data.SessionSiteName = _info.SiteName;
            data.SessionMachineName = _info.MachineName;
            data.SessionProductId = (int)_info.ProductId;
            // _sessionStart already includes the server offset; ToUniversalTime converts Local or
            // Unspecified kinds and leaves Utc unchanged.
            data.SessionStartTime = _sessionStart.ToUniversalTime();
            // Only the true case is set here; Close assigns STypeIsAttended explicitly either way.
            if (_isAttended)
            {
                data.STypeIsAttended = true;
            }
            data.SessionEventType = 1;
            data.KcBatchActionId = _batchActionId;
            return data;
        }

        private ISessionInfo _info;
        private IBatchInfo _batch;
        private DateTime _sessionStart;
        
        /// <summary>
        /// Created in Initialize and used to build the message, batch field and batch action
        /// objects.
        /// </summary>
        private DTOFactory _factory;
        
        /// <summary>
        /// Created by each Initialize call with the batch action id and server offset; it also
        /// holds the shared SendsCount.
        /// </summary>
        private BatchEditImpl _editImpl;
        
        private bool _isAttended;
        private bool _isManualAndSystemExtraction;
        private bool _isDocReview;
        private bool _isClassify;
        private bool _isValidation;
        private bool _isRecognition;
        private bool _isCorrection;
        /// <summary>
        /// Written by AddInfoFromFolder and added to StatusPagesNum in Close.
        /// </summary>
        private int _pageNum;
        private IRules _rules;
        private ISeparation _separation;
        private int _suggClassesAccepted;
        private int _suggClassesChanged;
        private int _confClassesChanged;
        private int _keyStrokes;
        private int _timeInClassSep;
        
        //statistics
        private ConcurrentDictionary<string, DocStats> _docsStats = new ConcurrentDictionary<string, DocStats>();
        private ConcurrentDictionary<string, bool> _docsClsfModes = new ConcurrentDictionary<string, bool>(); //isSystemClassified state for each document
        private ConcurrentDictionary<string, bool> _fldExtractModes = new ConcurrentDictionary<string, bool>(); // isSystemExtracted for each field        
        private ConcurrentDictionary<string, bool> _fldSystemAssigned = new ConcurrentDictionary<string, bool>(); // it is true for fields, assigned with default value after split
        private ConcurrentDictionary<string, string> _fldCopiedFrom = new ConcurrentDictionary<string, string>(); // CopiedFromDocId values        
        /// <summary>
        /// Documents deleted or merged away. The close overloads place them ahead of the caller's
        /// documents so they still appear in the message.
        /// </summary>
        private List<IDocument> _deletedDocuments = new List<IDocument>();        
        private HashSet<string> _pagesMovedInUnLinked = new HashSet<string>();
        private HashSet<string> _pagesMovedOutUnLinked = new HashSet<string>();
        /// <summary>
        /// Page ids seen in non-deleted documents during AddInfoFromFolder; its size becomes
        /// _pageNum.
        /// </summary>
        private HashSet<string> _pages = new HashSet<string>();

        /// <summary>
        /// Created in Initialize only when still null, with the current batch action id.
        /// </summary>
        protected IReportingCaller _reportingCaller;
        /// <summary>
        /// Shared by the caller, the edit implementation and most edit events; the summary
        /// constructor replaces it with the saved id.
        /// </summary>
        private string _batchActionId = Guid.NewGuid().ToString();
        private TimeSpan _serverTimeDiff = TimeSpan.Zero; // difference between database time and client time (in UTC)

        /// <summary>
        /// Returns the document's stats, adding an empty entry if none exists, so even reading a
        /// stat creates an entry that Close then iterates. A new DocStats is allocated on every
        /// call, but it is discarded when an entry already exists.
        /// </summary>
        private DocStats GetDocStatById(string docId)
        {
            return _docsStats.GetOrAdd(docId, new DocStats());
        }

        /// <summary>
        /// Creates the per-field row set lazily inside the document's DocStats and returns the
        /// stored set, so callers add to it in place.
        /// </summary>
        private HashSet<int> GetDeletedRowNumsById(string docId, string fieldName)
        {
            var docStat = GetDocStatById(docId);            
            if (!docStat.DeletedFieldRows.ContainsKey(fieldName))
            {
                docStat.DeletedFieldRows.Add(fieldName, new HashSet<int>());
            }
            return docStat.DeletedFieldRows[fieldName];
        }
        
        /// <summary>
        /// Shared setup for both constructors; it assumes _batchActionId and _serverTimeDiff are
        /// already final, because both are passed into new objects here. With a null sessType,
        /// every session flag keeps its default of false. Every call creates a new factory and edit
        /// implementation.
        /// </summary>
        private void Initialize(ISessionInfo sessionInfo, IBatchInfo batch, DateTime timeOpen, ISessionType sessType)
        {
            _info = sessionInfo;
            _batch = batch;
            _sessionStart = timeOpen;

            if (_reportingCaller == null)
            {
                _reportingCaller = new ReportingBatchCaller(_batchActionId);
            }

            if (sessType != null)
            {
                _isAttended = sessType.IsAttended;
                _isManualAndSystemExtraction = sessType.IsManualAndSystemExtraction;
                _isClassify = sessType.IsAutomaticClassification;
                _isCorrection = sessType.IsCorrection;
                _isRecognition = sessType.IsRecognition;
                _isValidation = sessType.IsValidation;
            }

            _factory = new DTOFactory();

            _editImpl = Reporting.CreateBatchEdit(sessionInfo, batch, _batchActionId, _serverTimeDiff);
        }

        /// <summary>
        /// Counts distinct document ids. Example: deleted document A plus current documents A and B
        /// count as 2.
        /// </summary>
        private static int UniqueIdCount(IList<IDocument> documents)
        {
            var ids = new HashSet<string>();
            foreach (var doc in documents)
            {
                ids.Add(doc.Id);
            }
            return ids.Count;
        }

        /// <summary>
        /// For each document, it marks exported documents and adds keystrokes. It adds a deleted
        /// placeholder field to empty documents that are not partially filled, attributes unlinked
        /// page moves, and flags deleted field rows. It then adds the document's internal object to
        /// result, records page ids of documents not deleted, and marks completed documents.
        /// Subfolders are handled by recursion; Close passes null folders, so only the document
        /// list is walked there.
        /// </summary>
        private void AddInfoFromFolder(IList<IFolder> folders, IList<IDocument> documents, IList<IStatusKcDoc> result)
        {
            if (documents != null)
            {
                foreach (var d in documents)
                {
                    var doc = (IDocumentInternal)d;
                    if (GetDocStatById(d.Id).IsExported)
                    {
                        doc.IsExportedCompletely = true;
                    }
                    // if performance keystrokes count is 0 use field keystrokes to calculate count 
                    _keyStrokes += d.Performance.KeyStrokes != 0 ? d.Performance.KeyStrokes : d.Fields.Select(f => f.KeyStrokes).Sum();
                    var internalObject = doc.__GetInternalObject();
                    // Gives a document with no fields one field entry: empty name and value, row
                    // -1, flagged deleted. Partial placeholders built by
                    // CloseWithSomeDocumentsNotChanged are skipped.
                    if (d.Fields.Count == 0 && !internalObject.IsPartiallyFilled)
                    {
                        var field = new DTO.StatusKcDocField();
                        field.FieldName = string.Empty;
                        field.FieldValue = string.Empty;
                        field.IsDeleted = true;
                        field.RowNum = -1;
                        ((internalObject as DTO.StatusKcDocBase).____StatusKcDocFieldList).Add(field);
                    }
                    if (_docsStats.ContainsKey(d.Id))
                    {
                        var docStat = _docsStats[d.Id];
                        foreach (var p in d.Pages)
                        {
                            // Removing the id after counting it on this document keeps it from
                            // being counted again in Close's unlinked totals.
                            if (_pagesMovedInUnLinked.Contains(p.Id))
                            {
                                docStat.PagesMovedIntoBatch++;
                                _pagesMovedInUnLinked.Remove(p.Id);
                            }
                            if (_pagesMovedOutUnLinked.Contains(p.Id))
                            {
                                docStat.PagesMovedOutOfBatch++;
                                _pagesMovedOutUnLinked.Remove(p.Id);
                            }
                        }
                        // For each field name with deleted rows, matching existing rows are
                        // flagged as deleted. Placeholder rows are added only when no existing row
                        // for that name matched at all. Example: deleted rows {2, 5} for a field
                        // whose row 2 exists flag row 2 and add nothing for row 5.
                        foreach (var item in docStat.DeletedFieldRows)
                        {
                            bool wasFound = false;
                            foreach (var field in internalObject.GetStatusKcDocFieldList())
                            {
                                if (field.FieldName == item.Key)
                                {
                                    if (item.Value.Contains(field.RowNum))
                                    {
                                        field.IsDeleted = true;
                                        wasFound = true;
                                    }
                                }
                            }
                            if (!wasFound)
                            {
                                // If the internal object is not a StatusKcDocBase, the cast yields
                                // null and no placeholder rows are added.
                                var query = (internalObject as DTO.StatusKcDocBase);
                                if (query != null)
                                {
                                    var statKcDocFields = query.____StatusKcDocFieldList;
                                    foreach (int rn in item.Value)
                                    {
                                        var field = new DTO.StatusKcDocField();
                                        field.FieldName = item.Key;
                                        field.FieldValue = string.Empty;
                                        field.IsDeleted = true;
                                        field.RowNum = rn;
                                        statKcDocFields.Add(field);
                                    }
                                }
                            }
                        }
                    }
                    result.Add(internalObject);
                    // Pages of deleted or merged-away documents are left out, so they do not count
                    // toward StatusPagesNum.
                    if (!_deletedDocuments.Any(deletedDoc => deletedDoc.Id == d.Id))
                    {
                        foreach (var p in d.Pages)
                        {
                            _pages.Add(p.Id);
                        }
                    }
                    if (d.IsCompleted)
                    {
                        GetDocStatById(d.Id).IsCompleted = true;
                    }
                }
            }
            if (folders != null)
            {
                foreach (var f in folders)
                {
                    AddInfoFromFolder(f.Folders, f.Documents, result);
                }
            }
            // Set again after each recursion level; the value left is the distinct page count
            // after the outermost call finishes.
            _pageNum = _pages.Count;
        }

        /// <summary>
        /// Applies the cached classification, extraction and copied-from values to the documents,
        /// and sends per-document manual-field events. It then clears the classification cache,
        /// builds the main message, and sums DocStats into net counts. Batch actions for a Deleted
        /// state are reported first, and the KCBatchAction message is sent last with the
        /// incremented message count. Null lists are treated as empty.
        /// </summary>
        private void Close(BatchState state, IList<IPage> loosePages, IList<IDocument> documents, IList<IFolder> folders, IList<IBatchField> batchFields, DateTime when)
        {
            if (loosePages == null)
            {
                loosePages = new List<IPage>(); // no loose pages
            }

            if (documents == null)
            {
                documents = new List<IDocument>(); // no documents
            }

            if (batchFields == null)
            {
                batchFields = new List<IBatchField>(); // no list of batch fields defined
            }

            // Switches the edit implementation to instant transfer before the ManualFieldsChanged
            // events below are sent.
            IsInstantTransfer = true;

            //change values of main KCItem
            foreach (IDocument doc in documents)
            {
                //update document isSystemClassified value    
                bool isSystemClassified;
                // Documents with no cached mode keep whatever IsSystemClassified value they
                // already had.
                if (_docsClsfModes.TryGetValue(doc.Id, out isSystemClassified))
                {
                    doc.IsSystemClassified = isSystemClassified;
                }

                //if needed update isSystemExtracted for fields and send edit observation for manually extracted
                bool isManualChanges = false;
                int manFFieldCount = 0;
                int manFKeyStrokes = 0;
                foreach (IField fld in doc.Fields)
                {
                    // In manual-and-system extraction sessions, recorded modes are written as 1 or
                    // 0, and each 0 counts as a manual change. Example: two manual fields with 5
                    // and 3 keystrokes lead to ManualFieldsChanged(doc, 2, 8).
                    if (_isManualAndSystemExtraction)
                    {
                        bool isSystemExtracted2;
                        if (_fldExtractModes.TryGetValue(fld.UniqueId, out isSystemExtracted2))
                        {
                            fld.IsSystemExtracted = isSystemExtracted2 ? (byte)1 : (byte)0;
                            if (!isSystemExtracted2)
                            {
                                isManualChanges = true;
                                manFFieldCount++;
                                manFKeyStrokes += fld.KeyStrokes;
                            }
                        }
                        else
                        {
                            //if doc is created by split, but was not changed set isSystemExtracted = 3(default value)
                            if (GetDocStatById(doc.Id).IsCreatedBySplit)
                            {
                                fld.IsSystemExtracted = 3;
                            }
                        }
                    }
                    else if (_isClassify || _isRecognition)
                    {
                        fld.IsSystemExtracted = 1;
                    }

                    string copiedDoc;
                    if (_fldCopiedFrom.TryGetValue(fld.UniqueId, out copiedDoc))
                    {
                        fld.CopiedFromDocId = copiedDoc;
                    }
                }

                if (isManualChanges)
                {
                    _editImpl.ManualFieldsChanged(doc.Id, manFFieldCount, manFKeyStrokes, _batchActionId);
                }      
            }
            // Cleared after use, so a later SplitDocument on this instance passes -1 as the
            // classification mode.
            _docsClsfModes.Clear();

            // create main item
            var data = CreateMainSessionData();
            data.SessionEndDatetime = when.ToUniversalTime();
            data.SessionEventType = 2;                 
            data.StatusLoosePagesNum = loosePages.Count;            
            // Counts distinct ids, including deleted documents; deletions and move-outs are
            // subtracted further down. Example: deleted A plus current B and C give 3, and one
            // deletion leaves 2.
            data.StatusDocumentsNum = UniqueIdCount(documents);
            // Starts with the loose pages; the distinct document page count is added after
            // AddInfoFromFolder has computed it.
            data.StatusPagesNum = loosePages.Count;
            var subDocs = data.GetStatusKcDocList();
            AddInfoFromFolder(folders, documents, subDocs);
            data.SetStatusKcDocList(subDocs);
            data.StatusBatchState = (int)state;

            int docsCompl = 0, docsCr = 0, docsDel = 0, pagesCre = 0, pagesRepl = 0, pagesDel = 0, docsMovOut = 0;
            int docsMovIn = 0, pagesMovIn = 0, pagesMovOut2 = 0;
            // A deleted document is counted as deleted, never as moved out. Its moved-out pages
            // are included only when it has no page deletions, so pages are not counted twice.
            foreach (var keyValue in _docsStats)
            {
                var docStat = keyValue.Value;
                if (docStat.IsCompleted) { docsCompl++; }
                if (docStat.IsCreated) { docsCr++; } //created by import or split
                if (docStat.IsDeleted) { docsDel++; }
                else if (docStat.IsMovedOut) { docsMovOut++; } //are not deleted or moved out
                if (docStat.IsMovedIn) { docsMovIn++; }
                pagesCre += docStat.PagesCreated;
                pagesRepl += docStat.PagesReplaced;
                pagesDel += docStat.PagesDeleted;
                if (docStat.PagesDeleted == 0) {
                    pagesMovOut2 += docStat.PagesMovedOutOfBatch;
                }
                pagesMovIn += docStat.PagesMovedIntoBatch;
            }
            //add moves of pages (linked and unlinked)
            pagesMovIn += _pagesMovedInUnLinked.Count;
            // Unlinked move ids left over after AddInfoFromFolder matched pages to documents are
            // counted here.
            pagesMovOut2 += _pagesMovedOutUnLinked.Count;

            //set statistics fields
            if (docsCompl > 0) data.ChSumDocsCompletedNum = docsCompl;
            if (docsCr > 0) data.ChSumDocsCreatedNum = docsCr;
            if (docsDel > 0) data.ChSumDocsDeletedNum = docsDel;
            if (pagesCre > 0) data.ChSumPagesScannedTotalNum = pagesCre;
            // Loose pages are always added to the scanned total. Example: 4 pages created in
            // documents plus 2 loose pages give 6.
            data.ChSumPagesScannedTotalNum += loosePages.Count;
            if (pagesRepl > 0) data.ChSumPagesReplacedNum = pagesRepl;
            if (pagesDel > 0) data.ChSumPagesDeletedNum = pagesDel;
            if (_keyStrokes > 0) data.PerfSumKeyStrokesNum = _keyStrokes;
            if (_timeInClassSep > 0) data.PerfTsfTimeClassSepMs = _timeInClassSep;
            data.StatusPagesNum += _pageNum;            
            // Net document change. Example: 2 created, 1 moved in, 1 deleted and 0 moved out give
            // 2.
            data.DocsAddedNum = docsCr + docsMovIn - docsDel - docsMovOut;
            // Net page change. Example: 5 created, 2 moved in, 1 deleted and 3 moved out give 3.
            data.PagesAddedNum = pagesCre + pagesMovIn - pagesDel - pagesMovOut2;
            data.StatusDocumentsNum -= (docsDel + docsMovOut);
            if (_confClassesChanged > 0) data.ChTsfConfClassesChNum = _confClassesChanged;
            if (_suggClassesChanged > 0) data.ChTsfSuggClassesChNum = _suggClassesChanged;
            if (_suggClassesAccepted > 0) data.ChTsfSuggClassesAcNum = _suggClassesAccepted;
            // Assigned both ways, overriding the true-only setting made in CreateMainSessionData.
            data.STypeIsAttended = _isAttended;
            // Review counts are reported only after StartDocumentReview or EndDocumentReview; each
            // null info object is skipped.
            if (_isDocReview)
            {
                data.STypeIsDocreview = true;
                if (_rules != null)
                {
                    if (_rules.BatchProblems > 0) data.ChTsfBatchProblemsNum = _rules.BatchProblems;
                    if (_rules.BatchRuleFailures > 0) data.ChTsfBatchRuleFailNum = _rules.BatchRuleFailures;
                    if (_rules.DocumentProblems > 0) data.ChTsfDocProblemsNum = _rules.DocumentProblems;
                    if (_rules.DocumentRuleFailures > 0) data.ChTsfDocRuleFailNum = _rules.DocumentRuleFailures;
                    if (_rules.FolderProblems > 0) data.ChTsfFolderProblemsNum = _rules.FolderProblems;
                    if (_rules.FolderRuleFailures > 0) data.ChTsfFolderRuleFailNum = _rules.FolderRuleFailures;
                    if (_rules.DocumentsUnclassified > 0) data.ChTsfDocsUnclassfiedNum = _rules.DocumentsUnclassified;
                }
                if (_separation != null)
                {
                    if (_separation.CorrectSplits > 0) data.ChTsfSepCorrectSplitNum = _separation.CorrectSplits;
                    if (_separation.WrongSplits > 0) data.ChTsfSepWrongSplitNum = _separation.WrongSplits;
                    if (_separation.MissingSplits > 0) data.ChTsfSepMissingSplitNum = _separation.MissingSplits;                    
                }
            }
            if (_isClassify)
            {
                data.STypeIsClassification = true;
            }
            if (_isValidation)
            {
                data.STypeIsValidation = true;
            }
            if (_isRecognition)
            {
                data.STypeIsRecognition = true;
            }
            if (_isCorrection)
            {
                data.STypeIsCorrection = true;
            }

            //add batch fields
            var l = data.GetBatchFieldList();
            // Each batch field is copied by name and value into the message's batch field list.
            foreach (IBatchField f in batchFields)
            {
                var field = _factory.CreateBatchField();
                field.FieldName = f.Name;
                field.FieldValue = f.Value;
                l.Add(field);
            }
            data.SetBatchFieldList(l);

            // For a Deleted state, ExportBatch is reported first when any document was exported,
            // then DeleteBatch. Both are sent before the KCBatchAction message, and each one
            // increments SendsCount.
            if (state == BatchState.Deleted)
            {
                if (_docsStats.Any(s => s.Value.IsExported)) //check if batch was exported
                {
                    ReportBatchAction(EditActions.ExportBatch, when);
                }
                ReportBatchAction(EditActions.DeleteBatch, when);
            }

            // The counter is incremented before it is stamped, so the message carries its own
            // number. Example: after 3 earlier sends, this message has MessagesCount 4.
            _editImpl.SendsCount++;
            data.MessagesCount = _editImpl.SendsCount;
            var tenant = _info.GetTenantData();
            _reportingCaller.SendData("KCBatchAction", data, _info.AppId, tenant.Item1, tenant.Item2);
        }

        /// <summary>
        /// Sends one BatchEdit message with a new edit id, the batch and session details, and a
        /// single change-detail entry for the given action type and time. SendsCount is incremented
        /// after the send.
        /// </summary>
        private void ReportBatchAction(EditActions actionType, DateTime when)
        {
            var edit = _factory.CreateBatchEdit();

            edit.BatchEditId = Guid.NewGuid().ToString();

            edit.SessionBatchClass = _batch.Class;
            edit.SessionBatchClassDescr = _batch.ClassDescription;
            edit.SessionBatchName = _batch.Name;
            // Lower-cased with the invariant culture, the same way as the batch id in
            // CreateMainSessionData.
            edit.SessionKcBatchId = _batch.Id.ToLower(CultureInfo.InvariantCulture);
            edit.SessionBatchDescr = _batch.Description;
            edit.SessionBatchPriority = _batch.Priority;
            edit.ActionDatetime = when.ToUniversalTime();
            edit.SessionKcUserFullname = _info.UserName;
            edit.SessionKcUser = _info.UserId;
            edit.SessionUserType = (int)_info.UserType;
            edit.SessionMachineName = _info.MachineName;
            edit.SessionModule = _info.ModuleName;
            edit.SessionModuleId = string.IsNullOrEmpty(_info.ModuleId) ? _info.ModuleName : _info.ModuleId;
            edit.SessionSiteName = _info.SiteName;
            edit.SessionSiteId = _info.SiteId;
            edit.SessionStationId = _info.Station;
            edit.SessionProductId = (int)_info.ProductId;
            var l = edit.GetChangeDetailsBatchActList();
            var batchAction = _factory.CreateChangeDetailsBatchAct();
            batchAction.ActionDatetime = when.ToUniversalTime();
            batchAction.ActionType = (int)actionType;
            l.Add(batchAction);
            edit.SetChangeDetailsBatchActList(l);
            var tenant = _info.GetTenantData();
            _reportingCaller.SendData("BatchEdit", edit, _info.AppId, tenant.Item1, tenant.Item2);
            _editImpl.SendsCount++;
        }
    }
}
