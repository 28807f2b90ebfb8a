/*
 * Records document, page and session actions of an editing session as change-detail objects and
 * sends them through Reporting.SendData under the "BatchEdit" name. Each public action method
 * builds one or more actions with the Create*Action helpers, which stamp a time, the interactive
 * flag and a per-instance sequence number, and then hands them to ProcessAction. With
 * IsInstantTransfer set, each ProcessAction call sends its actions at once in a bundle of its own.
 * Otherwise the actions build up in a shared pending bundle, guarded by _lockPending, until
 * SendPendingChanges sends and replaces it. Each bundle is stamped by FillBatchEdit with the batch
 * and session details current when it is created.
 */
using System;
using System.Collections.Generic;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// Holds one pending bundle, a sequence counter and a time floor per instance, so sequence
    /// numbers and queued actions are only ordered within one Edit object.
    /// </summary>
    internal class Edit : IEdit, IEditInternal
    {
        ISessionInfo _info;
        IBatchInfo _batch;
        /// <summary>
        /// Bundle that collects queued actions while instant transfer is off; it is replaced by a
        /// freshly filled one after each send, so reads and writes of it happen under _lockPending.
        /// </summary>
        IBatchEdit _pendingActions;
        /// <summary>
        /// Counts actions queued into _pendingActions since the last send; SendPendingChanges skips
        /// sending while it is zero, so an empty bundle is not sent.
        /// </summary>
        int _numPendingActions = 0;
        private readonly object _lockPending = new object();
        DTOFactory _factory;
        string _lockSequence = "lockSequence";
        /// <summary>
        /// Last sequence number handed out; it starts at zero so the first action gets 1, and it is
        /// not reset for the life of this instance.
        /// </summary>
        int _sequence_num = 0;
        /// <summary>
        /// Lower bound for action timestamps, in local time; it starts at construction time, so it
        /// has no effect until SetMinActionTime supplies a later value.
        /// </summary>
        private DateTime _minTime = DateTime.Now;

        /// <summary>
        /// The first pending bundle is filled here, so its session fields reflect _info as it stood
        /// at construction; later changes to _info reach only bundles created afterwards.
        /// </summary>
        internal Edit(ISessionInfo sessionInfo, IBatchInfo batch)
        {
            _info = sessionInfo;
            _batch = batch;
            _factory = new DTOFactory();
            _pendingActions = _factory.CreateBatchEdit();
            FillBatchEdit(_pendingActions);
        }

        /// <summary>
        /// Increments under a lock so concurrent callers each get a distinct number; the value is
        /// copied inside the lock so the return cannot pick up another thread's increment.
        /// </summary>
        private int GetSequenceNum()
        {
            int temp = 0;
            lock (_lockSequence)
            {
                _sequence_num++;
                temp = _sequence_num;
            }
            return temp;
        }

        /// <summary>
        /// Batch fields are copied only when a batch was supplied, so without one they keep
        /// whatever the factory set. Session fields and a new random BatchEditId are always set,
        /// giving each bundle its own id.
        /// </summary>
        private void FillBatchEdit(IBatchEdit obj)
        {
            if (_batch != null)
            {
                obj.SessionBatchClass = _batch.Class;
                obj.SessionBatchName = _batch.Name;
                obj.SessionKcBatchId = _batch.Id;
                obj.SessionBatchClassDescr = _batch.ClassDescription;
                obj.SessionBatchDescr = _batch.Description;
                obj.SessionBatchPriority = _batch.Priority;
            }
            obj.SessionKcUser = _info.UserId;
            obj.SessionKcUserFullname = _info.UserName;
            obj.SessionMachineName = _info.MachineName;
            obj.SessionModule = _info.ModuleName;
            obj.SessionModuleId = _info.ModuleId;
            obj.SessionSiteName = _info.SiteName;
            obj.SessionSiteId = _info.SiteId;
            obj.SessionStationId = _info.Station;
            obj.BatchEditId = Guid.NewGuid().ToString();
        }

        /// <summary>
        /// Returns the later of _minTime and now, converted to UTC. Example: if SetMinActionTime
        /// was given a time one hour ahead, every action created in that hour carries that same
        /// fixed time; once the clock passes it, the real time is used again.
        /// </summary>
        private DateTime GetTime()
        {
            if (_minTime > DateTime.Now)
            {
                return _minTime.ToUniversalTime();
            }
            return DateTime.Now.ToUniversalTime();
        }

        /// <summary>
        /// The four Create*Action helpers share one pattern: a factory object stamped with GetTime,
        /// the given type, the current IsInteractive value and the next sequence number, so
        /// creation order fixes sequence order.
        /// </summary>
        private IChangeDetailsGeneralAct CreateGenericAction(int actType)
        {
            IChangeDetailsGeneralAct act = _factory.CreateChangeDetailsGeneralAct();
            act.ActionDatetime = GetTime();
            act.ActionType = actType;
            act.IsInteractive = IsInteractive;
            act.SequenceNum = GetSequenceNum();
            return act;
        }

        private IChangeDetailsDocAct CreateDocAction(int actType, string id)
        {
            IChangeDetailsDocAct act = _factory.CreateChangeDetailsDocAct();
            act.ActionDatetime = GetTime();
            act.ActionType = actType;
            act.DocId = id;
            act.IsInteractive = IsInteractive;
            act.SequenceNum = GetSequenceNum();
            return act;
        }

        private IChangeDetailsPageAct CreatePageAction(int actType, string idPage, string idDoc)
        {
            IChangeDetailsPageAct act = _factory.CreateChangeDetailsPageAct();
            act.ActionDatetime = GetTime();
            act.ActionType = actType;
            act.DocId = idDoc;
            act.PageId = idPage;
            act.IsInteractive = IsInteractive;
            act.SequenceNum = GetSequenceNum();
            return act;
        }

        private IChangeDetailsFolderAct CreateFolderAction(int actType, string idFolder)
        {
            IChangeDetailsFolderAct act = _factory.CreateChangeDetailsFolderAct();
            act.ActionDatetime = GetTime();
            act.ActionType = actType;
            act.FolderId = idFolder;
            act.IsInteractive = IsInteractive;
            act.SequenceNum = GetSequenceNum();
            return act;
        }

        /// <summary>
        /// Routes an action to the list that matches its interface, testing in the order written;
        /// an object matching several goes to the first, and one matching none is ignored. Each
        /// branch reads the list, appends to it and writes it back through the setter.
        /// </summary>
        private void AddAction(IBatchEdit parent, object action)
        {
            if (action is IChangeDetailsBatchAct)
            {
                List<IChangeDetailsBatchAct> actions = parent.GetChangeDetailsBatchActList();
                actions.Add((IChangeDetailsBatchAct)action);
                parent.SetChangeDetailsBatchActList(actions);
            }
            else if (action is IChangeDetailsDocAct)
            {
                List<IChangeDetailsDocAct> actions = parent.GetChangeDetailsDocActList();
                actions.Add((IChangeDetailsDocAct)action);
                parent.SetChangeDetailsDocActList(actions);
            }
            else if (action is IChangeDetailsPageAct)
            {
                List<IChangeDetailsPageAct> actions = parent.GetChangeDetailsPageActList();
                actions.Add((IChangeDetailsPageAct)action);
                parent.SetChangeDetailsPageActList(actions);
            }
            else if (action is IChangeDetailsFolderAct)
            {
                List<IChangeDetailsFolderAct> actions = parent.GetChangeDetailsFolderActList();
                actions.Add((IChangeDetailsFolderAct)action);
                parent.SetChangeDetailsFolderActList(actions);
            }
            else if (action is IChangeDetailsGeneralAct)
            {
                List<IChangeDetailsGeneralAct> actions = parent.GetChangeDetailsGeneralActList();
                actions.Add((IChangeDetailsGeneralAct)action);
                parent.SetChangeDetailsGeneralActList(actions);
            }
        }

        private void AddPendingAction(object action)
        {
            // Uses the same lock as SendPendingChanges, which replaces the bundle object.
            lock (_lockPending) // some actions could move to a different thread
            {
                // The count goes up together with the add inside the lock, so it stays in step
                // with the bundle's contents.
                _numPendingActions++;
                AddAction(_pendingActions, action);
            }
        }

        /// <summary>
        /// Skips null arguments, so single-action callers pass null as the second. In instant mode
        /// a new bundle is built and sent without touching _pendingActions or its lock; otherwise
        /// each non-null action is queued in turn.
        /// </summary>
        void ProcessAction(object da, object da2)
        {
            if (_isInstantTransfer)
            {
                IBatchEdit instantAction = _factory.CreateBatchEdit();
                FillBatchEdit(instantAction);
                if (da != null)
                {
                    AddAction(instantAction, da);
                }
                if (da2 != null)
                {
                    AddAction(instantAction, da2);
                }

                Reporting.SendData("BatchEdit", instantAction, _info.AppId);
            }
            else
            {
                if (da != null)
                {
                    AddPendingAction(da);
                }
                if (da2 != null)
                {
                    AddPendingAction(da2);
                }
            }
        }

        bool _isInteractive = false;
        /// <summary>
        /// Read when an action is created, so a change affects only actions created afterwards.
        /// </summary>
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
        /// If the 'when' is later in time than the current time, use it
        /// instead.  This allows the user to simulate data when necessary.
        /// </summary>
        public void SetMinActionTime(DateTime when)
        {
            _minTime = when;
        }

        bool _isInstantTransfer = false;
        /// <summary>
        /// Read by ProcessAction on each call; switching it on leaves actions already queued in the
        /// pending bundle until SendPendingChanges runs.
        /// </summary>
        public bool IsInstantTransfer
        {
            get
            {
                return _isInstantTransfer;
            }
            set
            {
                _isInstantTransfer = value;
            }
        }

        /// <summary>
        /// Holds _lockPending for the whole send and swap, so an action added concurrently lands
        /// either in the sent bundle or in the new one. The new bundle gets fresh session details
        /// and a new BatchEditId.
        /// </summary>
        public void SendPendingChanges()
        {
            lock (_lockPending)
            {
                if (_pendingActions != null && _numPendingActions > 0)
                {
                    Reporting.SendData("BatchEdit", _pendingActions, _info.AppId);
                    _pendingActions = _factory.CreateBatchEdit();
                    FillBatchEdit(_pendingActions);
                    _numPendingActions = 0;
                }
            }
        }

        /// <summary>
        /// Records the document move first and then one page move per listed page, each with its
        /// own sequence number; a null page list records only the document action.
        /// </summary>
        public void MoveDocument(string Id, List<string> Pages)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentMove, Id);
            ProcessAction(act, null);
            if (Pages != null)
            {
                MovePages(Pages, Id, ActionTypes.actPageMove);
            }
        }

        public void MoveDocumentOut(string Id, List<string> Pages)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentMoveOut, Id);
            ProcessAction(act, null);
            MovePages(Pages, Id, ActionTypes.actPageMoveOutExternal);
        }

        public void MoveDocumentIn(string Id, List<string> Pages)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentMoveIn, Id);
            ProcessAction(act, null);
            MovePages(Pages, Id, ActionTypes.actPageMoveInExternal);
        }

        /// <summary>
        /// Records the new document as copied and then each new page as an added page under IdNew,
        /// in list order.
        /// </summary>
        public void CopyDocument(string IdOrig, string IdNew, List<string> NewPages)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentCopy, IdNew);
            ProcessAction(act, null);
            if (NewPages != null)
            {
                foreach (string p in NewPages)
                {
                    IChangeDetailsPageAct pageAct = CreatePageAction(ActionTypes.actPageAdd, p, IdNew);
                    ProcessAction(pageAct, null);
                }
            }
        }

        public void RejectDocument(string Id, string RejectNote)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentReject, Id);
            act.RejectNote = RejectNote;
            ProcessAction(act, null);
        }

        public void UnrejectDocument(string Id)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentUnReject, Id);
            ProcessAction(act, null);
        }

        public void DeleteDocument(string Id, List<string> DeletedPages)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentDelete, Id);
            ProcessAction(act, null);
            if (DeletedPages != null)
            {
                foreach (string p in DeletedPages)
                {
                    IChangeDetailsPageAct pageAct = CreatePageAction(ActionTypes.actPageDelete, p, Id);
                    ProcessAction(pageAct, null);
                }
            }
        }

        public void CreateDocument(string Id)
        {
            // The action type depends only on whether a batch was supplied at construction: none
            // gives actDocumentAdd, and a batch gives actDocumentAddInteractive.
            IChangeDetailsDocAct act = CreateDocAction(_batch == null ? ActionTypes.actDocumentAdd : ActionTypes.actDocumentAddInteractive, Id);
            ProcessAction(act, null);
        }

        /// <summary>
        /// Shared by the document methods: records one page action of the given type per page, all
        /// under docId; null does nothing and an empty list adds nothing.
        /// </summary>
        void MovePages(List<string> MovedPages, string docId, int pageAction)
        {
            if (MovedPages != null)
            {
                foreach (string p in MovedPages)
                {
                    IChangeDetailsPageAct pageAct = CreatePageAction(pageAction, p, docId);
                    ProcessAction(pageAct, null);
                }
            }
        }

        /// <summary>
        /// The split and new-document actions go through one ProcessAction call, so in instant mode
        /// they travel in the same bundle. With n moved pages, sequence numbers run s and s+1 for
        /// the two document actions and s+2 to s+n+1 for the pages, which are recorded against
        /// IdNew.
        /// </summary>
        public void SplitDocument(string IdOrig, string IdNew, List<string> MovedPages)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentSplit, IdOrig);
            IChangeDetailsDocAct actNew = CreateDocAction(ActionTypes.actDocumentAddBySplit, IdNew);
            ProcessAction(act, actNew);
            MovePages(MovedPages, IdNew, ActionTypes.actPageMove);
        }

        /// <summary>
        /// Mirrors SplitDocument: the removed and remaining documents share one ProcessAction call,
        /// and the moved pages are recorded against IdRemaining.
        /// </summary>
        public void MergeDocument(string IdRemoved, string IdRemaining, List<string> MovedPages)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentMerge, IdRemoved);
            IChangeDetailsDocAct actNew = CreateDocAction(ActionTypes.actDocumentRemainingMerge, IdRemaining);
            ProcessAction(act, actNew);
            MovePages(MovedPages, IdRemaining, ActionTypes.actPageMove);
        }

        public void ExportDocument(string Id, string ExportConnector, string ExportedId)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentExport, Id);
            act.ExportConnector = ExportConnector;
            act.ExportDocId = ExportedId;
            ProcessAction(act, null);
        }

        public void ChangeSuggestedClass(string Id)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentClassChange, Id);
            ProcessAction(act, null);
        }

        public void AcceptSuggestedClass(string Id)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentClassAccept, Id);
            ProcessAction(act, null);
        }

        public void ChangeConfidentClass(string Id)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentConfidentClassChange, Id);
            ProcessAction(act, null);
        }

        public void ChangeFormType(string Id)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionTypes.actDocumentFormTypeChange, Id);
            ProcessAction(act, null);
        }

        /// <summary>
        /// Lets callers record any action type code directly; the value is stored as given.
        /// </summary>
        public void GeneralDocAction(int ActionId, string DocId)
        {
            IChangeDetailsDocAct act = CreateDocAction(ActionId, DocId);
            ProcessAction(act, null);
        }

        public void GeneralDocAction(int DocActionId, string DocId, int PageActionId, List<string> Pages)
        {
            IChangeDetailsDocAct act = CreateDocAction(DocActionId, DocId);
            ProcessAction(act, null);
            MovePages(Pages, DocId, PageActionId);
        }

        public void GeneralPageAction(int ActionId, string PageId, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionId, PageId, DocId);
            ProcessAction(act, null);
        }

        public void MovePage(string Id, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageMove, Id, DocId);
            ProcessAction(act, null);
        }

        /// <summary>
        /// Page moves across an external boundary carry no document id, so DocId is left null here
        /// and in MovePageIn.
        /// </summary>
        public void MovePageOut(string Id)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageMoveOutExternal, Id, null);
            ProcessAction(act, null);
        }

        public void MovePageIn(string Id)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageMoveInExternal, Id, null);
            ProcessAction(act, null);
        }

        public void DeletePage(string Id, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageDelete, Id, DocId);
            ProcessAction(act, null);
        }

        public void CopyPage(string IdOrig, string IdNew, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageCopy, IdNew, DocId);
            ProcessAction(act, null);
        }

        public void RotatePage(string Id, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageRotate, Id, DocId);
            ProcessAction(act, null);
        }

        public void RejectPage(string Id, string RejectNote, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageReject, Id, DocId);
            ProcessAction(act, null);
        }

        /// <summary>
        /// Created as actPageAdd and switched to actPageAddInteractive when a batch is present; the
        /// sequence number is taken at creation, so the switch does not use another one.
        /// </summary>
        public void ScanPage(string Id, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageAdd, Id, DocId);
            if (_batch != null)
            {
                act.ActionType = ActionTypes.actPageAddInteractive;
            }
            ProcessAction(act, null);
        }

        public void AnnotatePage(string Id, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageAnnotate, Id, DocId);
            ProcessAction(act, null);
        }

        public void ReplacePage(string Id, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageReplace, Id, DocId);
            ProcessAction(act, null);
        }

        public void UnrejectPage(string Id, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageUnReject, Id, DocId);
            ProcessAction(act, null);
        }

        public void RedactPage(string Id, string DocId)
        {
            IChangeDetailsPageAct act = CreatePageAction(ActionTypes.actPageRedact, Id, DocId);
            ProcessAction(act, null);
        }

        /// <summary>
        /// Sends at once whatever IsInstantTransfer says, in a bundle whose user fields are
        /// overwritten with the given user. Only a successful logon updates _info, so later bundles
        /// carry the new user, while a failed attempt leaves the session user unchanged.
        /// </summary>
        public void Logon(string UserId, string UserName, bool bSuccessfulLogon)
        {
            IChangeDetailsGeneralAct act = CreateGenericAction(bSuccessfulLogon ? ActionTypes.actVerifierLogOn : ActionTypes.actVerifierLogFail);
            IBatchEdit action = _factory.CreateBatchEdit();
            FillBatchEdit(action);
            action.SessionKcUser = UserId;
            action.SessionKcUserFullname = UserName;
            AddAction(action, act);
            Reporting.SendData("BatchEdit", action, _info.AppId);
            if (bSuccessfulLogon)
            {
                _info.UserId = UserId;
                _info.UserName = UserName;
            }
        }

        /// <summary>
        /// Unlike Logon this follows IsInstantTransfer, so the logoff may stay queued. The user
        /// fields in _info are cleared after queuing, which affects only bundles created later, not
        /// the bundle already holding the logoff.
        /// </summary>
        public void Logoff()
        {
            IChangeDetailsGeneralAct act = CreateGenericAction(ActionTypes.actVerifierLogOff);
            ProcessAction(act, null);
            _info.UserId = "";
            _info.UserName = "";
        }
    }
}
