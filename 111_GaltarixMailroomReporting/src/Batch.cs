/*
 * Keeps an in-memory list of reporting Document objects that mirrors the batch's documents and
 * pages, and turns batch changes into action objects passed to an Edit object through
 * ReportAction. Handlers on the Edit object's events update that list: adding, copying, deleting,
 * merging and splitting documents and pages. Handlers on the project's script batch do no
 * bookkeeping; they only wrap each callback in a matching action. Bulk work sets
 * Edit.IsInstantTransfer to false so actions queue up, then SendPendingChanges flushes them and
 * instant transfer is turned back on. A _finalUpdate flag records whether a class or field change
 * was seen, and FinalUpdate copies the current class and field values into every document and then
 * clears the flag.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Cascade.Project;
using Galtarix.Mailroom.Common;
using Galtarix.Mailroom.Reporting.Session;
using Galtarix.Mailroom.Shared.Action;
using Galtarix.Reporting.Integration;
using log4net;
using Galtarix.Cascade.XDoc;
using Environment = System.Environment;

namespace Galtarix.Mailroom.Reporting
{
    /// <summary>
    /// Most lookups normalize IDs through GetGUID, so callers may pass GUIDs in any case, with or
    /// without braces.
    /// </summary>
    internal class Batch
    {
        #region member variables

        readonly ILog _logger;
        readonly CscScriptBatch _scriptBatch;
        /// <summary>
        /// Lets RemoveEventsScriptBatch skip detaching when no script batch was attached, so
        /// _scriptBatch is not touched while it is null.
        /// </summary>
        bool _eventsScriptBatchAttached;
        /// <summary>
        /// Supplies the edit session for _edit and holds the running TimeInClassSep total that
        /// FinalizeSeparation adds to.
        /// </summary>
        IBatchSession _batchSession;
        Edit _edit;
        /// <summary>
        /// Guards RemoveEventsEdit in the same way _eventsScriptBatchAttached guards the script
        /// batch handlers.
        /// </summary>
        bool _eventsEditAttached;

        /// <summary>
        /// StartBulkUpdate writes _edit's interactive mode here, and EndBulkUpdate reads it back;
        /// it also chooses how EndBulkUpdate sets _finalUpdate.
        /// </summary>
        internal bool IsInteractive;
        internal bool IsValidation;
        /// <summary>
        /// ReportActionItems and EndBulkUpdate set this flag, and FinalUpdate clears it after its
        /// pass; while it is false, FinalUpdate does nothing.
        /// </summary>
        bool _finalUpdate;
        /// <summary>
        /// While true, the next CreateDocument or Separate call switches _edit to queued transfer;
        /// FinalizeCreateBatch and FinalizeSeparation set it back to true.
        /// </summary>
        bool _startBulkUpdate = true;
        #endregion

        #region properties

        /// <summary>
        /// The four-argument constructor creates this list; the parameterless constructor leaves
        /// it, the logger and the edit object unset.
        /// </summary>
        internal List<Document> Documents { get; private set; }

        internal int DocumentCount
        {
            get { return Documents.Count; }
        }

        internal CscProject Project { get; private set; }

        internal ILog Logger
        {
            get { return _logger; }
        }

        internal bool IsReportingActive { get; private set; }

        internal ModuleType ModuleType { get; private set; }

        #endregion

        /// <summary>
        /// Sets only ModuleType; every other member keeps its default value.
        /// </summary>
        internal Batch()
        {
            ModuleType = ModuleType.NotDefined;
        }

        /// <summary>
        /// Reads the logger, module type and enabled flag from module, builds the Edit object,
        /// attaches the Edit handlers, and then, only if there is a project with a script batch,
        /// attaches the script batch handlers.
        /// </summary>
        internal Batch(IBatchSession batchSession, ISessionType sessionType, CscProject project, Module module)
        {
            _logger = module.Logger;
            ModuleType = module.ModuleType;
            IsReportingActive = module.IsEnabled;

            Project = project;
            _batchSession = batchSession;
            IsValidation = sessionType.IsValidation;

            // Edit works in interactive mode when the session is a correction, validation or
            // attended one, and in non-interactive mode otherwise.
            _edit = new Edit(_batchSession.GetEditSession(), _logger)
                        {
                            IsInteractive =
                                sessionType.IsCorrection || sessionType.IsValidation || sessionType.IsAttended
                        };

            addEventHandlerEdit();

            if (Project != null)
            {
                // A direct cast, so a script batch of another type throws InvalidCastException
                // rather than leaving _scriptBatch null.
                _scriptBatch = (CscScriptBatch)Project.ScriptBatch;
                if (_scriptBatch != null)
                {
                    AddEventsScriptBatch();

                    if (_logger.IsDebugEnabled)
                        _logger.Debug(@"CscScriptBatch object attached to event handlers.");
                }
                else
                {
                    if (_logger.IsDebugEnabled)
                        _logger.Debug(
                            @"CscScriptBatch object of project is not initialized, script engine not started.");
                }
            }
            else
            {
                if (_logger.IsDebugEnabled)
                    _logger.Debug(@"Given project is nothing - CscScriptBatch object is not attached.");
            }

            // The list starts empty and is filled by InitDocuments or by the Edit event handlers.
            Documents = new List<Document>();
        }

        /// <summary>
        /// changes a guid to lower case - make it compatible with e.g. reports
        /// </summary>
        /// <param name="guid"></param>
        /// <returns></returns>
        internal string GetGUID(string guid)
        {
            // Lowercases first and then adds a brace only at an end that lacks one: "ABC-1" gives
            // "{abc-1}" and "{ABC-1}" gives "{abc-1}". The result does not change when it is
            // passed in again, so calling it twice on an ID is harmless. A null guid throws
            // NullReferenceException.
            guid = guid.ToLower();
            if (!guid.StartsWith("{"))
                guid = "{" + guid;

            if (!guid.EndsWith("}"))
                guid += "}";

            return (guid);
        }

        /// <summary>
        /// Walks every document of the root folder and copies its current extraction class and
        /// field values into the matching reporting Document, but only while _finalUpdate is set.
        /// </summary>
        internal void FinalUpdate(CscXFolder rootXFolder)
        {
            if (_finalUpdate)
            {
                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"finalUpdate started");
                }

                for (var i = 0; i < rootXFolder.GetTotalDocumentCount(); i++)
                {
                    var xDocInfo = rootXFolder.DocInfos.ItemByIndex(i);
                    // Records the load state before XDocument is read, so a document that only
                    // this pass loaded is unloaded again below and the folder's load state stays
                    // as it was.
                    var wasLoaded = xDocInfo.IsDocumentLoaded;
                    var xDoc = xDocInfo.XDocument;
                    var xDocID = GetGUID(xDoc.GUID);
                    var reportDocument = GetDocument(xDocID);
                    // A document with no reporting entry is logged only at debug level, and the
                    // loop goes on with the next one.
                    if (reportDocument == null)
                    {
                        if (_logger.IsDebugEnabled)
                        {
                            _logger.Debug(@"finalUpdate: reportDocument is null for final update: DocID: " + xDocID);
                        }
                    }
                    else
                    {
                        reportDocument.UpdateClass(xDoc.ExtractionClass);
                        reportDocument.UpdateFields(xDoc, @"finalUpdate");
                        if (!wasLoaded)
                        {
                            xDocInfo.UnloadDocument();
                        }
                    }
                }

                // Cleared only after the loop finishes, so an exception during the loop leaves the
                // flag set for a later call.
                _finalUpdate = false;
            }
        }

        /// <summary>
        /// Detaches both handler sets; each remove method checks its own attached flag first.
        /// </summary>
        internal void Close()
        {
            RemoveEventsScriptBatch();
            RemoveEventsEdit();
        }

        /// <summary>
        /// formType and documentClass default to empty strings and are passed to UpdateClass with
        /// the XDocument's extraction class; an unknown GUID is logged as an error.
        /// </summary>
        internal void ChangeClass(CscXDocument xDoc, string formType = @"", string documentClass = @"")
        {
            string xDocGuid = GetGUID(xDoc.GUID);
            var reportDocument = GetDocument(xDocGuid);
            if (reportDocument != null)
                reportDocument.UpdateClass(xDoc.ExtractionClass, formType, documentClass);
            else
                _logger.Error(@"changeClass: document is null for GUID: " + xDocGuid);
        }

        /// <summary>
        /// Initially documents are created on the RootXFolderDoFoldering Event, as the XDocInfo is not complete at the CreateDocument Event.
        /// So we only do the edit step, indicating that a document was created.
        /// </summary>
        internal void CreateDocument(CscXDocInfo originalXDocInfo, bool createdFromLoosePages)
        {
            // The first call after a reset switches _edit to queued transfer, so every action
            // reported until FinalizeCreateBatch is held and sent in one flush.
            if (_startBulkUpdate)
            {
                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"createDocument: started bulk update for batch creation");
                }
                _edit.IsInstantTransfer = false;
                _startBulkUpdate = false;
            }
            // Only documents built from loose pages report anything: one CreateDocumentAction and
            // then one MovePageAction per page, in page order, so a three-page document reports
            // four actions.
            if (createdFromLoosePages)
            {
                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"createDocument: trigger create document action and move page action(s)");
                }

                string xDocID = GetGUID(originalXDocInfo.GUID);
                var createDocumentAction = new CreateDocumentAction(xDocID);
                _edit.ReportAction(createDocumentAction);

                for (var i = 0; i < originalXDocInfo.PageCount; i++)
                {
                    var movePageAction = new MovePageAction(GetGUID(originalXDocInfo.PageGUID(i)), xDocID);
                    _edit.ReportAction(movePageAction);
                }
            }
            else
            {
                _logger.Debug(@"createDocument: document existed before and was not created from loose pages");
            }
        }

        internal void Separate(CscXDocument originalDoc, CscXDocument newDoc)
        {
            // Starts queued transfer in the same way as CreateDocument; FinalizeSeparation ends
            // it.
            if (_startBulkUpdate)
            {
                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"separate: started bulkupate for separation");
                }
                _edit.IsInstantTransfer = false;
                _startBulkUpdate = false;
            }
            string newDocID = GetGUID(newDoc.GUID);
            string origDocID = GetGUID(originalDoc.GUID);

            // Holds the normalized GUIDs of every page that newDoc holds now, that is, the pages
            // split off from the original.
            var movedPages = new List<string>();
            for (int i = 0; i < newDoc.CDoc.Pages.Count; i++)
                movedPages.Add(GetGUID(newDoc.CDoc.Pages.ItemByIndex(i).GUID));

            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(@"separate: trigger split document action");
            }

            var splitDocumentAction = new SplitDocumentAction(origDocID, newDocID, movedPages);
            _edit.ReportAction(splitDocumentAction);
        }

        internal void FinalizeCreateBatch()
        {
            // Queued actions are sent before instant transfer is turned back on, and
            // _startBulkUpdate is set again so the next creation starts a new queue.
            _edit.SendPendingChanges();
            _edit.IsInstantTransfer = true;
            _startBulkUpdate = true;

            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(@"finalizeCreateBatch: stopped bulk update for batch creation");
            }
        }

        internal void FinalizeSeparation(CscXDocument origDoc)
        {
            // Adds this document's class separation time to the running total on the batch
            // session.
            _batchSession.TimeInClassSep += origDoc.TimeClassSeparation;
            string origDocID = GetGUID(origDoc.GUID);

            var docPages = new List<string>();
            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(@"finalizeSeparation: TimeInClassSep: " + _batchSession.TimeInClassSep);
            }
            _logger.Debug(@"finalizeSeparation: trigger delete document action");

            // The delete action carries an empty page list; it is reported before the flush below,
            // so it goes out with the split actions queued since Separate.
            var deleteDocumentAction = new DeleteDocumentAction(origDocID, docPages);
            _edit.ReportAction(deleteDocumentAction);

            // Ends queued transfer exactly as FinalizeCreateBatch does.
            _edit.SendPendingChanges();
            _edit.IsInstantTransfer = true;
            _startBulkUpdate = true;

            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(@"finalizeSeparation: stopped bulk update for separation");
            }
        }

        internal void ReportActionItems(List<ActionItem> actionItems, bool docFieldsChanged, bool classChanged, ItemSource itemSource)
        {
            // A null or empty list reports nothing, but _finalUpdate is still updated below.
            if (actionItems != null && actionItems.Count > 0)
            {
                _edit.IsInstantTransfer = false;

                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"reportActionItems: start reporting actionItems for " + itemSource + @": " + actionItems.Count);
                }

                // Actions are reported in list order while transfer is queued, and then flushed
                // together.
                foreach (var actionItem in actionItems)
                {
                    _edit.ReportAction(actionItem);
                }
                _edit.SendPendingChanges();
                _edit.IsInstantTransfer = true;
                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"reportActionItems: reporting actionItems for " + itemSource + " is done");
                }
            }
            else
            {
                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"reportActionItems: no actionItems in list for " + itemSource);
                }
            }

            // ORed in, so the flag stays set until FinalUpdate clears it: a call with
            // docFieldsChanged true sets it, and a later call with both flags false leaves it
            // true.
            _finalUpdate = _finalUpdate || docFieldsChanged || classChanged;
            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(@"reportActionItems: _finalFieldUpdate = " + _finalUpdate);
            }
        }

        internal void StartBulkUpdate(ItemSource itemSource)
        {
            // Saves Edit's interactive mode before turning it off. Calls must pair with
            // EndBulkUpdate: a second StartBulkUpdate before End would save the already-false
            // value.
            IsInteractive = _edit.IsInteractive;
            _edit.IsInteractive = false;
            _edit.IsInstantTransfer = false;

            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(@"StartBulkUpdate called for event " + itemSource.ToString());
            }
        }

        internal void EndBulkUpdate(ItemSource itemSource, CscXFolder xRootFolder, ModifiedInfo modifiedInfo)
        {
            // Flushes the queued actions and then gives Edit back the interactive mode saved by
            // StartBulkUpdate.
            _edit.SendPendingChanges();
            _edit.IsInstantTransfer = true;
            _edit.IsInteractive = IsInteractive;

            // _IsFinalUpdate changes only for documentclass or documentfields changed;

            // if edit module is active, we don't need this final update
            // the edit module handles time in edit and final values
            if (modifiedInfo != null && xRootFolder != null)
            {
                // When modifiedInfo or xRootFolder is null the flag keeps its value. In
                // interactive mode changes are ORed in and build up across calls.
                if (IsInteractive)
                {
                    _finalUpdate = _finalUpdate || modifiedInfo.DocumentClassChanged || modifiedInfo.DocumentFieldsModified;
                }
                else
                {
                    // final update in non interactive modules, i.e. EFF, VRS
                    if (itemSource == ItemSource.Unkown || itemSource == ItemSource.RootFolderDoFoldering)
                    {
                        // Here the flag is replaced rather than ORed, so an Unkown or
                        // RootFolderDoFoldering event with no changes clears an earlier true.
                        // Other sources leave it unchanged.
                        _finalUpdate = modifiedInfo.DocumentClassChanged ||
                                       modifiedInfo.DocumentFieldsModified;
                    }
                }
            }

            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(@"EndBulkUpdate called for event " + itemSource.ToString());
            }

            // FinalUpdate runs only for ItemSource.Unkown; for example, a RootFolderDoFoldering
            // event with modified fields sets the flag, but the copy waits for a later Unkown
            // event.
            if (_finalUpdate && itemSource == ItemSource.Unkown)
                FinalUpdate(xRootFolder);
        }

        internal void UpdateFieldStatistics(CscXFolder rootXFolder)
        {
            // GetDocument normalizes the GUID itself. A document that is not found is logged as an
            // error and skipped.
            for (var i = 0; i < rootXFolder.GetTotalDocumentCount(); i++)
            {
                var xDocInfo = rootXFolder.GetDocInfoByGlobalIndex(i);
                var reportDocument = GetDocument(xDocInfo.GUID);
                if (reportDocument != null)
                {
                    reportDocument.UpdateFieldStatistics(xDocInfo);
                }
                else
                {
                    _logger.Error(@"updateFieldStatistics: document not found for GUID: " + GetGUID(xDocInfo.GUID));
                }
            }
        }

        internal void UpdatePerformance(CscXFolder rootXFolder)
        {
            // Same walk as UpdateFieldStatistics, passing each doc info to the reporting
            // Document's performance update.
            for (var i = 0; i < rootXFolder.GetTotalDocumentCount(); i++)
            {
                var xDocInfo = rootXFolder.GetDocInfoByGlobalIndex(i);
                var reportDocument = GetDocument(GetGUID(xDocInfo.GUID));

                if (reportDocument != null)
                {
                    reportDocument.UpdatePerformance(xDocInfo);
                }
                else
                {
                    _logger.Error(@"updatePerformance: document not found for GUID: " + GetGUID(xDocInfo.GUID));
                }
            }
        }

        internal List<IDocument> GetIDocuments()
        {
            var ReportDocs = new List<IDocument>();

            try
            {
                for (var i = 0; i < Documents.Count; i++)
                {
                    // Clears the Fields collection on the shared ReportingDocument itself, not on
                    // a copy, so those field entries are gone for later readers as well.
                    if (Documents[i].IsFieldUpdated == false)
                        Documents[i].ReportingDocument.Fields.Clear();

                    ReportDocs.Add(Documents[i].ReportingDocument);
                }
            }
            catch (Exception ex)
            {
                // An exception stops the loop, and the documents gathered so far are still
                // returned.
                _logger.Error(@"getIDocuments: " + ex.Message);
            }

            return ReportDocs;
        }

        internal List<IBatchField> UpdateBatchFields(CscXFolder rootXFolder)
        {
            var batchFields = new List<IBatchField>();

            try
            {
                // The log table is built only when debug logging is on, so no string work is done
                // otherwise.
                var fieldString = string.Empty;
                if (_logger.IsDebugEnabled)
                {
                    fieldString = "updateBatchFields: \nNAME; VALUE;";
                }
                // One batch field per root folder field, keeping the folder's order, with each
                // field's name and text.
                for (var i = 0; i < rootXFolder.Fields.Count; i++)
                {
                    string fieldName = rootXFolder.Fields.ItemByIndex(i).Name;
                    string fieldValue = rootXFolder.Fields.ItemByIndex(i).Text;

                    var batchField = Galtarix.Reporting.Integration.Reporting.CreateBatchField(fieldName, fieldValue);
                    batchFields.Add(batchField);
                    if (_logger.IsDebugEnabled)
                    {
                        fieldString += Environment.NewLine + fieldName + @";" + fieldValue + @";";
                    }
                }
                if (_logger.IsDebugEnabled)
                {
                    Logger.Debug(fieldString);
                }
            }
            catch (Exception ex)
            {
                // Only the exception message is logged, and the fields built before the failure
                // are returned.
                _logger.Error(@"updateBatchFields: " + ex.Message);
            }

            return batchFields;
        }

        internal void InitDocuments(CscXFolder rootXFolder)
        {
            // Throws away the existing Document objects and their state, then builds one per doc
            // info in global index order.
            Documents.Clear();

            for (var i = 0; i < rootXFolder.GetTotalDocumentCount(); i++)
            {
                var document = new Document(rootXFolder.GetDocInfoByGlobalIndex(i), this);
                Documents.Add(document);

                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"initDocuments: " + document.CreateLogDocIDWithPages());
                }
            }
        }

        internal Document GetDocument(string guid)
        {
            guid = GetGUID(guid);
            // A linear scan that returns the first match, or null. The compare is exact string
            // equality, so a stored Id must have the same lowercase, braced form to be found.
            for (int i = 0; i < Documents.Count; i++)
            {
                if (Documents[i].ReportingDocument.Id == guid)
                    return Documents[i];
            }

            return null;
        }

        internal List<Document> GetDocuments()
        {
            // Returns the live list rather than a copy, so changes made by callers show up in this
            // batch.
            return Documents;
        }

        internal Document GetDocumentByPage(string pageGUID)
        {
            pageGUID = GetGUID(pageGUID);
            // Checks every page of every document and returns the first document that holds the
            // page, or null.
            for (var i = 0; i < Documents.Count; i++)
            {
                var doc = Documents[i];

                for (var k = 0; k < doc.ReportingDocument.Pages.Count; k++)
                {
                    if (doc.ReportingDocument.Pages[k].Id == pageGUID)
                        return doc;
                }
            }

            return null;
        }

        internal bool IsDocOrPageRejected(CscXDocInfo xDocInfo)
        {
            bool isRejected = false;

            var xDocID = GetGUID(xDocInfo.GUID);
            var reportDocument = GetDocument(xDocID);

            // A missing document is logged, and the method then returns false because neither
            // check below can succeed.
            if (reportDocument == null)
            {
                _logger.Error(@"isDocOrPageRejected: reportDocument is null: DocID: " + xDocID);
            }

            if (reportDocument != null && reportDocument.IsRejected)
            {
                isRejected = true;
            }
            else
            {
                // Pages are taken from the XDocInfo's own page list, not the reporting document's,
                // and the loop stops at the first rejected one.
                for (var i = 0; i < xDocInfo.PageCount; i++)
                {
                    var pageID = GetGUID(xDocInfo.PageGUID(i));
                    if (reportDocument != null && reportDocument.IsPageRejected(pageID))
                    {
                        isRejected = true;
                        break;
                    }
                }
            }
            return isRejected;
        }

        internal void DeletePage(string pageGUID, string docGUID)
        {
            docGUID = GetGUID(docGUID);
            var reportDocument = GetDocument(docGUID);
            if (reportDocument != null)
            {
                pageGUID = GetGUID(pageGUID);
                // Only the first page with a matching Id is removed.
                reportDocument.ReportingDocument.Pages.Remove(reportDocument.ReportingDocument.Pages.FirstOrDefault(page => page.Id == pageGUID));
                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"deletePage: DocId: " + docGUID + @";" + @"PageId: " + pageGUID + @";");
                    _logger.Debug(@"deletePage: " + reportDocument.CreateLogDocIDWithPages());
                }
            }
            else
            {
                _logger.Error(@"deletePage: document is null for GUID: " + docGUID);
            }
        }

        internal void AddPage(string pageGUID, string docGUID)
        {
            docGUID = GetGUID(docGUID);
            var reportDocument = GetDocument(docGUID);
            if (reportDocument != null)
            {
                pageGUID = GetGUID(pageGUID);
                // Appends to the end of the page list with no check for an existing entry with the
                // same ID.
                reportDocument.ReportingDocument.Pages.Add(new Page(pageGUID));
                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(@"addPage: DocId: " + docGUID + @";" + @"PageId: " + pageGUID + @";");
                    _logger.Debug(@"addPage: " + reportDocument.CreateLogDocIDWithPages());
                }
            }
            else
            {
                _logger.Error(@"addPage: document is null for GUID: " + docGUID);
            }
        }

        internal void RemoveDocument(string docGUID)
        {
            docGUID = GetGUID(docGUID);
            // Removes an entry whose Id equals the normalized GUID; if nothing matches, only the
            // debug line below runs.
            for (int i = 0; i < Documents.Count; i++)
            {
                if (Documents[i].ReportingDocument.Id == docGUID)
                    Documents.RemoveAt(i);
            }

            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(@"deleteDocument: DocId: " + docGUID);
            }
        }

        internal void AddDocument(string sIDNew, string[] ppNewPages)
        {
            // The ID and page IDs go to the Document constructor as given, without going through
            // GetGUID here, and an existing entry with the same ID is not checked for.
            var document = new Document(sIDNew, ppNewPages, this);
            Documents.Add(document);
            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(@"addDocument: " + document.CreateLogDocIDWithPages());
            }
        }

        internal void MergeDocument(string sIDRemoved, string sIDRemaining, string[] ppMovedPages)
        {
            // move all pages to sIDRemaining document
            sIDRemaining = GetGUID(sIDRemaining);
            var reportDocument = GetDocument(sIDRemaining);
            if (reportDocument != null)
            {
                string logString = string.Empty;
                if (_logger.IsDebugEnabled)
                {
                    logString = @"mergeDocument: DocId: " + sIDRemaining + @";";
                }

                //  ppMovedPages to the remaining document
                //  sIDRemoved is no longer in reportDocs, their pages are already deleted by the delete page event
                logString += reportDocument.AddPages(ppMovedPages);

                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(logString);
                    logString = @"mergeDocument: ";
                }
                logString += reportDocument.CreateLogDocIDWithPages();
                if (_logger.IsDebugEnabled)
                {
                    _logger.Debug(logString);
                }

                // remove sIDRemoved in reportDocs
                sIDRemoved = GetGUID(sIDRemoved);
                // Runs only when the remaining document was found; otherwise the removed
                // document's entry stays in the list.
                RemoveDocument(sIDRemoved);
            }
            else
            {
                _logger.Error(@"mergeDocument: document is null for GUID: " + sIDRemaining);
            }
        }

        internal void RejectPage(string documentGUID, string pageGUID, bool rejected, string rejectNote)
        {
            var doc = GetGUID(documentGUID);
            var reportDocument = GetDocument(doc);
            if (reportDocument != null)
            {
                pageGUID = GetGUID(pageGUID);
                // Local rejection state is changed first, then the matching action is reported; an
                // unknown document leads to neither.
                if (rejected)
                {
                    if (_logger.IsDebugEnabled)
                    {
                        Logger.Debug(@"rejectPage: page is reported as rejected, document GUID: " + doc + @"; page GUID: " + pageGUID + @"; rejectionNote: " + rejectNote);
                    }

                    reportDocument.RejectPage(pageGUID, rejectNote);

                    var rejectPageAction = new RejectPageAction(pageGUID, rejectNote, doc);
                    _edit.ReportAction(rejectPageAction);
                }
                else
                {
                    if (_logger.IsDebugEnabled)
                    {
                        Logger.Debug(@"unrejectPage: page is reported as unrejected, document GUID: " + doc + @"; page GUID: " + pageGUID);
                    }

                    reportDocument.UnrejectPage(pageGUID);

                    var unrejectPageAction = new UnrejectPageAction(pageGUID, doc);
                    _edit.ReportAction(unrejectPageAction);
                }
            }
            else
            {
                Logger.Error(@"rejectPage: reportDocument is null for GUID: " + doc);
            }
        }

        internal void RejectDocument(string documentGUID, bool rejected, string rejectNote)
        {
            var doc = GetGUID(documentGUID);
            var reportDocument = GetDocument(doc);
            if (reportDocument != null)
            {
                // Same order as RejectPage: update the reporting Document, then report the reject
                // or unreject action.
                if (rejected)
                {
                    reportDocument.Reject(rejectNote);
                    if (_logger.IsDebugEnabled)
                    {
                        Logger.Debug(@"rejectDocument: document is reported as rejected GUID: " + doc + @"; rejectionNote: " + rejectNote);
                    }

                    var rejectDocAction = new RejectDocumentAction(doc, rejectNote);
                    _edit.ReportAction(rejectDocAction);
                }
                else
                {
                    reportDocument.Unreject();
                    if (_logger.IsDebugEnabled)
                    {
                        Logger.Debug(@"unrejectDocument: document is reported as unrejected GUID: " + doc);
                    }

                    var rejectDocument = new UnrejectDocumentAction(doc);
                    _edit.ReportAction(rejectDocument);
                }
            }
            else
            {
                Logger.Error(@"rejectDocument: reportDocument is null for GUID: " + doc);
            }
        }

        internal void MoveDocumentOut(CscXDocInfo xDocInfo)
        {
            var pages = new List<string>();

            // Page GUIDs are collected in the doc info's page order and sent with the document's
            // GUID in a single MoveDocumentOutAction.
            for (var i = 0; i < xDocInfo.PageCount; i++)
            {
                var pageID = GetGUID(xDocInfo.PageGUID(i));
                pages.Add(pageID);
            }

            var docID = GetGUID(xDocInfo.GUID);
            var moveDocumentOutAction = new MoveDocumentOutAction(docID, pages);
            _edit.ReportAction(moveDocumentOutAction);
        }

        internal void MoveFolderOut(CscXFolder xFolder)
        {
            // Depth first: the folder's own documents are reported before its subfolders, so a
            // folder with two documents and a subfolder holding one reports three actions, with
            // the subfolder's last.
            for (var i = 0; i < xFolder.DocInfos.Count; i++)
            {
                var xDocInfo = xFolder.DocInfos.ItemByIndex(i);

                var pages = new List<string>();

                for (var j = 0; j < xDocInfo.PageCount; j++)
                {
                    var pageID = GetGUID(xDocInfo.PageGUID(j));
                    pages.Add(pageID);
                }

                var docID = GetGUID(xDocInfo.GUID);
                var moveDocumentOutAction = new MoveDocumentOutAction(docID, pages);
                _edit.ReportAction(moveDocumentOutAction);
            }

            for (var i = 0; i < xFolder.Folders.Count; i++)
            {
                MoveFolderOut(xFolder.Folders.ItemByIndex(i));
            }
        }

        internal void MoveDocumentIn(CscXDocInfo xDocInfo)
        {
            var pages = new List<string>();

            // Mirrors MoveDocumentOut, reporting a MoveDocumentInAction instead.
            for (var i = 0; i < xDocInfo.PageCount; i++)
            {
                var pageID = GetGUID(xDocInfo.PageGUID(i));
                pages.Add(pageID);
            }

            var docID = GetGUID(xDocInfo.GUID);
            var moveDocumentInAction = new MoveDocumentInAction(docID, pages);
            _edit.ReportAction(moveDocumentInAction);
        }

        internal void MoveFolderIn(CscXFolder xFolder)
        {
            // Same depth-first walk as MoveFolderOut, reporting MoveDocumentInAction for each
            // document.
            for (var i = 0; i < xFolder.DocInfos.Count; i++)
            {
                var xDocInfo = xFolder.DocInfos.ItemByIndex(i);

                var pages = new List<string>();

                for (var j = 0; j < xDocInfo.PageCount; j++)
                {
                    var pageID = GetGUID(xDocInfo.PageGUID(j));
                    pages.Add(pageID);
                }

                var docID = GetGUID(xDocInfo.GUID);
                var moveDocumentInAction = new MoveDocumentInAction(docID, pages);
                _edit.ReportAction(moveDocumentInAction);
            }

            for (var i = 0; i < xFolder.Folders.Count; i++)
            {
                MoveFolderIn(xFolder.Folders.ItemByIndex(i));
            }
        }

        #region AddEventHandler

        /// <summary>
        /// Subscribes eleven handlers; each one updates the Documents list directly and reports no
        /// actions.
        /// </summary>
        private void addEventHandlerEdit()
        {
            _edit.ClassChanged += _edit_ClassChanged;
            _edit.AddDocument += _edit_AddDocument;
            _edit.AddPage += _edit_AddPage;
            _edit.CopyDocument += _edit_CopyDocument;
            _edit.CopyPage += _edit_CopyPage;
            _edit.CreateDocument += _edit_CreateDocument;
            _edit.DeleteDocument += _edit_DeleteDocument;
            _edit.DeletePage += _edit_DeletePage;
            _edit.MergeDocument += _edit_MergeDocument;
            _edit.MovePage += _edit_MovePage;
            _edit.SplitDocument += _edit_SplitDocument;
            _eventsEditAttached = true;
        }

        /// <summary>
        /// Unsubscribes the same eleven handlers that addEventHandlerEdit attached.
        /// </summary>
        private void RemoveEventsEdit()
        {
            if (_eventsEditAttached)
            {
                _edit.ClassChanged -= _edit_ClassChanged;
                _edit.AddDocument -= _edit_AddDocument;
                _edit.AddPage -= _edit_AddPage;
                _edit.CopyDocument -= _edit_CopyDocument;
                _edit.CopyPage -= _edit_CopyPage;
                _edit.CreateDocument -= _edit_CreateDocument;
                _edit.DeleteDocument -= _edit_DeleteDocument;
                _edit.DeletePage -= _edit_DeletePage;
                _edit.MergeDocument -= _edit_MergeDocument;
                _edit.MovePage -= _edit_MovePage;
                _edit.SplitDocument -= _edit_SplitDocument;
            }
        }

        void _edit_AddDocument(object sender, AddDocumentEventArgs e)
        {
            AddDocument(e.DocID, e.NewPages);
        }

        void _edit_AddPage(object sender, AddPageEventArgs e)
        {
            AddPage(e.PageID, e.DocID);
        }

        void _edit_ClassChanged(object sender, ClassChangedEventArgs e)
        {
            // Expects the document to be in Documents already, because the lookup result is used
            // without a null check.
            var doc = GetDocument(e.DocGUID);
            doc.UpdateClass(e.ClassName);
        }

        void _edit_CopyDocument(object sender, CopyDocumentEventArgs e)
        {
            AddDocument(e.IDNew, e.NewPages);
        }

        void _edit_CopyPage(object sender, CopyPageEventArgs e)
        {
            // The copy's new page ID is added to the target document's page list.
            AddPage(e.IDNew, e.DocID);
        }

        void _edit_CreateDocument(object sender, CreateDocumentEventArgs e)
        {
            // Replaces any existing entry for the ID with a new document that has no pages; the
            // pages are added later by MovePage events.
            var doc = GetDocument(e.DocID);

            if (doc != null)
            {
                Documents.Remove(doc);
            }

            var ppNewPages = new string[]{};

            AddDocument(e.DocID, ppNewPages);
        }

        void _edit_DeleteDocument(object sender, DeleteDocumentEventArgs e)
        {
            RemoveDocument(e.DocID);
        }

        void _edit_DeletePage(object sender, DeletePageEventArgs e)
        {
            DeletePage(e.PageID, e.DocID);
        }

        void _edit_MergeDocument(object sender, MergeDocumentEventArgs e)
        {
            MergeDocument(e.IDRemoved, e.IDRemaining, e.MovedPages);
        }

        void _edit_MovePage(object sender, MovePageEventArgs e)
        {
            // called because page could be moved to emtpy doc (that got created by createDocument event
            var doc = GetDocument(e.DocID);

            // Moves only a page the target does not already hold: page P moving from A to B gives
            // DeletePage(P, A) and then AddPage(P, B). A page that no document holds is only
            // added.
            if (!doc.ContainsPage(e.PageID))
            {
                var doc2 = GetDocumentByPage(e.PageID);
                if (doc2 != null)
                {
                    DeletePage(e.PageID, doc2.ReportingDocument.Id);
                }
                AddPage(e.PageID, e.DocID);
            }
        }

        void _edit_SplitDocument(object sender, SplitDocumentEventArgs e)
        {
            var doc = GetDocument(e.IDOrig);
            string logString = string.Empty;

            if (_logger.IsDebugEnabled)
            {
                logString = @"splitDocument: OrgDocId: " + e.IDOrig;
            }

            // remove pages from orgDoc
            logString += doc.RemovePages(e.MovedPages);

            if (_logger.IsDebugEnabled)
            {
                _logger.Debug(logString);
                _logger.Debug(@"splitDocument: OrgDocId: " + doc.CreateLogDocIDWithPages());
            }

            // add pages to new doc
            AddDocument(e.IDNew, e.MovedPages);
        }

        /// <summary>
        /// Subscribes sixteen handlers. Each one wraps the callback's arguments in a matching
        /// action for _edit without changing Documents, and passes the IDs on without GetGUID.
        /// </summary>
        private void AddEventsScriptBatch()
        {
            _scriptBatch.OnSplitDocument += _scriptBatch_OnSplitDocument;
            _scriptBatch.OnCopyPageToNewDocument += _scriptBatch_OnCopyPageToNewDocument;
            _scriptBatch.OnRotatePage += _scriptBatch_OnRotatePage;
            _scriptBatch.OnMovePage += _scriptBatch_OnMovePage;
            _scriptBatch.OnMoveDocument += _scriptBatch_OnMoveDocument;
            _scriptBatch.OnMergeDocument += _scriptBatch_OnMergeDocument;
            _scriptBatch.OnDeletePage += _scriptBatch_OnDeletePage;
            _scriptBatch.OnDeleteDocument += _scriptBatch_OnDeleteDocument;
            _scriptBatch.OnClassChanged += _scriptBatch_OnClassChanged;
            _scriptBatch.OnCopyPage += _scriptBatch_OnCopyPage;
            _scriptBatch.OnCopyDocument += _scriptBatch_OnCopyDocument;
            _scriptBatch.OnChangeSuggestedClass += _scriptBatch_OnChangeSuggestedClass;
            _scriptBatch.OnChangeConfidentClass += _scriptBatch_OnChangeConfidentClass;
            _scriptBatch.OnAddPage += _scriptBatch_OnAddPage;
            _scriptBatch.OnAddDocument += _scriptBatch_OnAddDocument;
            _scriptBatch.OnAcceptSuggestedClass += _scriptBatch_OnAcceptSuggestedClass;
            _eventsScriptBatchAttached = true;
        }

        #endregion

        #region RemoveEventHandler

        /// <summary>
        /// Unsubscribes the same sixteen handlers that AddEventsScriptBatch attached.
        /// </summary>
        private void RemoveEventsScriptBatch()
        {
            if (_eventsScriptBatchAttached)
            {
                _scriptBatch.OnSplitDocument -= _scriptBatch_OnSplitDocument;
                _scriptBatch.OnCopyPageToNewDocument -= _scriptBatch_OnCopyPageToNewDocument;
                _scriptBatch.OnRotatePage -= _scriptBatch_OnRotatePage;
                _scriptBatch.OnMovePage -= _scriptBatch_OnMovePage;
                _scriptBatch.OnMoveDocument -= _scriptBatch_OnMoveDocument;
                _scriptBatch.OnMergeDocument -= _scriptBatch_OnMergeDocument;
                _scriptBatch.OnDeletePage -= _scriptBatch_OnDeletePage;
                _scriptBatch.OnDeleteDocument -= _scriptBatch_OnDeleteDocument;
                _scriptBatch.OnClassChanged -= _scriptBatch_OnClassChanged;
                _scriptBatch.OnCopyPage -= _scriptBatch_OnCopyPage;
                _scriptBatch.OnCopyDocument -= _scriptBatch_OnCopyDocument;
                _scriptBatch.OnChangeSuggestedClass -= _scriptBatch_OnChangeSuggestedClass;
                _scriptBatch.OnChangeConfidentClass -= _scriptBatch_OnChangeConfidentClass;
                _scriptBatch.OnAddPage -= _scriptBatch_OnAddPage;
                _scriptBatch.OnAddDocument -= _scriptBatch_OnAddDocument;
                _scriptBatch.OnAcceptSuggestedClass -= _scriptBatch_OnAcceptSuggestedClass;
            }
        }

        void _scriptBatch_OnSplitDocument(string sIDOrig, string sIDNew, ref string[] ppMovedPages)
        {
            // ToList copies the ref array into a new list, so the action does not share the
            // caller's array.
            var action = new SplitDocumentAction(sIDOrig, sIDNew, ppMovedPages.ToList());
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnCopyPageToNewDocument(string sIDOrig, string sIDNew, string sDocIDNew)
        {
            // The new document's creation is reported before the page copy that targets it.
            var createDocAction = new CreateDocumentAction(sDocIDNew);
            _edit.ReportAction(createDocAction);

            var action = new CopyPageAction(sIDOrig, sIDNew, sDocIDNew);
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnRotatePage(string sPageID, string sDocID)
        {
            var action = new RotatePageAction(sPageID, sDocID);
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnMovePage(string sPageID, string sDocID)
        {
            var action = new MovePageAction(sPageID, sDocID);
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnMoveDocument(string sDocID, ref string[] ppPages)
        {
            var action = new MoveDocumentAction(sDocID, ppPages.ToList());
            _edit.ReportAction(action);
        }

        /// <summary>
        /// The removed document's external ID is not passed on; the action gets only the two GUIDs
        /// and the moved pages.
        /// </summary>
        void _scriptBatch_OnMergeDocument(string sIDRemoved, int lExternalIdRemoved, string sIDRemaining, ref string[] ppMovedPages)
        {
            var action = new MergeDocumentAction(sIDRemoved, sIDRemaining, ppMovedPages.ToList());
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnDeletePage(string sPageID, string sDocID)
        {
            var action = new DeletePageAction(sPageID, sDocID);
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnDeleteDocument(string sDocID, ref string[] ppDeletedPages)
        {
            // The deleted page IDs go into the action as a new list built from the ref array.
            var action = new DeleteDocumentAction(sDocID, ppDeletedPages.ToList());
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnClassChanged(string sDocId, string sClassname)
        {
            var action = new ChangeClassAction(sDocId, sClassname);
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnCopyPage(string sIDOrig, string sIDNew, string sDocID)
        {
            var action = new CopyPageAction(sIDOrig, sIDNew, sDocID);
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnCopyDocument(string sIDOrig, string sIDNew, ref string[] ppNewPages)
        {
            // The new document's page IDs are copied into the action's own list.
            var action = new CopyDocumentAction(sIDOrig, sIDNew, ppNewPages.ToList());
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnChangeSuggestedClass(string sDocID)
        {
            var action = new ChangeSuggestedClassAction(sDocID);
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnChangeConfidentClass(string sDocID)
        {
            var action = new ChangeConfidentClassAction(sDocID);
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnAddPage(string sPageID, string sDocID)
        {
            var action = new AddPageAction(sPageID, sDocID);
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnAddDocument(string sDocID, ref string[] ppNewPages)
        {
            // The page IDs are copied from the ref array into the action's own list.
            var action = new AddDocumentAction(sDocID, ppNewPages.ToList());
            _edit.ReportAction(action);
        }

        void _scriptBatch_OnAcceptSuggestedClass(string sDocID)
        {
            var action = new AcceptSuggestedClassAction(sDocID);
            _edit.ReportAction(action);
        }

        #endregion
    }
}
