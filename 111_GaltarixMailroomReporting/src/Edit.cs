/*
 * Turns mailroom action items into calls on an IEdit reporting interface, logs each one, and
 * raises matching internal events so other parts of the program can follow document and page
 * changes. Edit gets an IEdit and a log4net logger in its constructor and keeps both for its
 * lifetime. ReportAction picks a branch by the action's exact runtime type and forwards the
 * relevant IDs to IEdit. Most branches also log the action's ToString, raise an event carrying
 * copies of the IDs, and record the action's type name in ReportedAction. Two properties and
 * SendPendingChanges pass straight through to IEdit and log the call, and the EventArgs classes at
 * the end are plain field holders for those events.
 */
using System;
using System.Linq;
using Galtarix.Reporting.Integration;
using Galtarix.Mailroom.Shared;
using Galtarix.Mailroom.Shared.Action;
using log4net;

namespace Galtarix.Mailroom.Reporting
{
    /// <summary>
    /// Holds no state besides the two injected collaborators and ReportedAction, and every
    /// reporting call made by one instance goes through the same IEdit.
    /// </summary>
    class Edit
    {
        /// <summary>
        /// Receives every forwarded call; it is set once in the constructor and never replaced.
        /// </summary>
        private readonly IEdit _iEdit;
        /// <summary>
        /// Assigned by the instance constructor, so each Edit instance logs through the
        /// logger passed to it.
        /// </summary>
        private readonly ILog _logger;

        #region events

        /// <summary>
        /// Except for ClassChanged, which has no IEdit call, each event is raised from ReportAction
        /// after the matching IEdit call has returned. Some events serve more than one action type:
        /// AddDocument also fires for MoveDocumentInAction, and DeleteDocument also fires for
        /// MoveDocumentOutAction.
        /// </summary>
        internal event EventHandler<ClassChangedEventArgs> ClassChanged;
        internal event EventHandler<SplitDocumentEventArgs> SplitDocument;
        internal event EventHandler<MovePageEventArgs> MovePage;
        internal event EventHandler<MergeDocumentEventArgs> MergeDocument;
        internal event EventHandler<DeletePageEventArgs> DeletePage;
        internal event EventHandler<DeleteDocumentEventArgs> DeleteDocument;
        internal event EventHandler<CopyPageEventArgs> CopyPage;
        internal event EventHandler<CopyDocumentEventArgs> CopyDocument;
        internal event EventHandler<CreateDocumentEventArgs> CreateDocument;
        internal event EventHandler<AddPageEventArgs> AddPage;
        internal event EventHandler<AddDocumentEventArgs> AddDocument;
        #endregion

        #region Constructurs

        /// <summary>
        /// Holds the type name of the last action ReportAction handled; each string written matches
        /// the action class name exactly. It stays empty until the first recognised action and is
        /// not cleared when an unrecognised one arrives.
        /// </summary>
        internal string ReportedAction = "";
        
        /// <summary>
        /// Create Edit reporter
        /// </summary>
        /// <param name="iEdit"></param>
        /// <param name="logger"></param>
        internal Edit(IEdit iEdit, ILog logger)
        {
            _iEdit = iEdit;
            _logger = logger;
        }


        #endregion

        #region Public Methods

        /// <summary>
        /// Compares actionItem.GetType() with typeof, which is an exact match, so a subclass of a
        /// listed action matches no branch. A runtime type can equal only one typeof, so at most
        /// one branch runs per call even though the checks are separate ifs. An unmatched type
        /// makes no call, writes no log, raises no event and leaves ReportedAction unchanged.
        /// actionItem must not be null, because GetType is called on it first. Exceptions from
        /// IEdit are not caught, so a throw skips that branch's log, event and ReportedAction
        /// update.
        /// </summary>
        internal void ReportAction(ActionItem actionItem)
        {
            if (actionItem.GetType() == typeof(AcceptSuggestedClassAction))
            {
                var action = (AcceptSuggestedClassAction)actionItem;
                // Only the document ID is forwarded and the other two arguments are null;
                // ChangeConfidentClass and ChangeSuggestedClass below follow the same pattern with
                // four nulls.
                _iEdit.AcceptSuggestedClass(action.DocID, null, null);
                _logger.Info(action.ToString());
                ReportedAction = "AcceptSuggestedClassAction";
            }
            if (actionItem.GetType() == typeof(AddDocumentAction))
            {
                var action = (AddDocumentAction)actionItem;
                _iEdit.CreateDocument(action.DocID);
                _logger.Info(action.ToString());

                // The document is created first, then each ID in NewPages is scanned into it, one
                // ScanPage call per page in collection order. An empty NewPages creates the
                // document with no pages, and the event gets an empty array.
                foreach (string pageID in action.NewPages)
                {
                    _iEdit.ScanPage(pageID, action.DocID);
                }
                // ToArray builds a new array, so handlers receive a copy and changes to it do not
                // reach the action's collection; the same holds for every array placed in event
                // args below.
                var arg = new AddDocumentEventArgs { NewPages = action.NewPages.ToArray(), DocID = action.DocID };
                AddDocument(this, arg);
                ReportedAction = "AddDocumentAction";
            }
            if (actionItem.GetType() == typeof(AddPageAction))
            {
                var action = (AddPageAction)actionItem;
                _iEdit.ScanPage(action.PageID, action.DocID);
                _logger.Info(action.ToString());
                var arg = new AddPageEventArgs { DocID = action.DocID, PageID = action.PageID };
                AddPage(this, arg);
                ReportedAction = "AddPageAction";
            }
            if (actionItem.GetType() == typeof(ChangeConfidentClassAction))
            {
                var action = (ChangeConfidentClassAction)actionItem;
                _iEdit.ChangeConfidentClass(action.DocID, null, null, null, null);
                _logger.Info(action.ToString());
                ReportedAction = "ChangeConfidentClassAction";
            }
            if (actionItem.GetType() == typeof(ChangeSuggestedClassAction))
            {
                var action = (ChangeSuggestedClassAction)actionItem;
                _iEdit.ChangeSuggestedClass(action.DocID, null, null, null, null);
                _logger.Info(action.ToString());
                ReportedAction = "ChangeSuggestedClassAction";
            }
            // This branch makes no IEdit call and writes no log entry; it only raises
            // ClassChanged, copying the action's DocID into the DocGUID field.
            if (actionItem.GetType() == typeof(ChangeClassAction))
            {
                var action = (ChangeClassAction)actionItem;
                var arg = new ClassChangedEventArgs { ClassName = action.ClassName, DocGUID = action.DocID };
                ClassChanged(this, arg);
                ReportedAction = "ChangeClassAction";
            }
            if (actionItem.GetType() == typeof(CopyDocumentAction))
            {
                var action = (CopyDocumentAction)actionItem;
                _iEdit.CopyDocument(action.OrgDocID, action.NewDocID, action.NewPages);
                _logger.Info(action.ToString());
                var arg = new CopyDocumentEventArgs { IDOrig = action.OrgDocID, IDNew = action.NewDocID, NewPages = action.NewPages.ToArray() };
                CopyDocument(this, arg);
                ReportedAction = "CopyDocumentAction";
            }
            if (actionItem.GetType() == typeof(CopyPageAction))
            {
                var action = (CopyPageAction)actionItem;
                _iEdit.CopyPage(action.OrgPageID, action.NewPageID, action.ToDocID);
                _logger.Info(action.ToString());
                var arg = new CopyPageEventArgs { DocID = action.ToDocID, IDNew = action.NewPageID, IDOrig = action.OrgPageID };
                CopyPage(this, arg);
                ReportedAction = "CopyPageAction";
            }
            if (actionItem.GetType() == typeof(CreateDocumentAction))
            {
                var action = (CreateDocumentAction)actionItem;
                _iEdit.CreateDocument(action.DocID);
                _logger.Info(action.ToString());
                var arg = new CreateDocumentEventArgs { DocID = action.DocID };
                CreateDocument(this, arg);
                ReportedAction = "CreateDocumentAction";
            }
            if (actionItem.GetType() == typeof(DeleteDocumentAction))
            {
                var action = (DeleteDocumentAction)actionItem;
                // The document argument is the object returned by Reporting.CreateDocument for the
                // ID rather than the raw ID string; the MergeDocument branch below does the same
                // for the removed document.
                _iEdit.DeleteDocument(Galtarix.Reporting.Integration.Reporting.CreateDocument(action.DocID), action.DeletedPages, false);
                _logger.Info(action.ToString());
                var arg = new DeleteDocumentEventArgs { DocID = action.DocID, DeletedPages = action.DeletedPages.ToArray() };
                DeleteDocument(this, arg);
                ReportedAction = "DeleteDocumentAction";
            }
            if (actionItem.GetType() == typeof(DeletePageAction))
            {
                var action = (DeletePageAction)actionItem;
                _iEdit.DeletePage(action.PageID, action.DocID, -1);
                _logger.Info(action.ToString());
                var arg = new DeletePageEventArgs { DocID = action.DocID, PageID = action.PageID };
                DeletePage(this, arg);
                ReportedAction = "DeletePageAction";
            }
            if (actionItem.GetType() == typeof(MergeDocumentAction))
            {
                var action = (MergeDocumentAction)actionItem;
                _iEdit.MergeDocument(Galtarix.Reporting.Integration.Reporting.CreateDocument(action.IDRemoved), action.IDRemaining, action.MovedPages, null);
                _logger.Info(action.ToString());
                var arg = new MergeDocumentEventArgs { IDRemoved = action.IDRemoved, IDRemaining = action.IDRemaining, MovedPages = action.MovedPages.ToArray() };
                MergeDocument(this, arg);
                ReportedAction = "MergeDocumentAction";
            }
            // Unlike the In and Out variants below, this branch raises no event.
            if (actionItem.GetType() == typeof(MoveDocumentAction))
            {
                var action = (MoveDocumentAction)actionItem;
                _iEdit.MoveDocument(action.DocID, action.Pages);
                _logger.Info(action.ToString());
                ReportedAction = "MoveDocumentAction";
            }
            if (actionItem.GetType() == typeof(MoveDocumentInAction))
            {
                var action = (MoveDocumentInAction)actionItem;
                _iEdit.MoveDocumentIn(action.DocID, action.MovedPages);
                // A document moved in is announced as an added document whose new pages are the
                // moved pages; here the event is raised before the log entry is written.
                var arg = new AddDocumentEventArgs { DocID = action.DocID, NewPages = action.MovedPages.ToArray() };
                AddDocument(this, arg);
                _logger.Info(action.ToString());
                ReportedAction = "MoveDocumentInAction";
            }
            if (actionItem.GetType() == typeof(MoveDocumentOutAction))
            {
                var action = (MoveDocumentOutAction)actionItem;
                _iEdit.MoveDocumentOut(action.DocID, action.MovedPages);
                _logger.Info(action.ToString());
                // A document moved out reaches DeleteDocument subscribers as a deletion whose
                // DeletedPages are the moved pages, so the args alone do not tell it apart from a
                // DeleteDocumentAction.
                var arg = new DeleteDocumentEventArgs { DocID = action.DocID, DeletedPages = action.MovedPages.ToArray() };
                DeleteDocument(this, arg);
                ReportedAction = "MoveDocumentOutAction";
            }
            if (actionItem.GetType() == typeof(MovePageAction))
            {
                var action = (MovePageAction)actionItem;
                _iEdit.MovePage(action.PageID, action.DocID);
                _logger.Info(action.ToString());
                var arg = new MovePageEventArgs { DocID = action.DocID, PageID = action.PageID };
                MovePage(this, arg);
                ReportedAction = "MovePageAction";
            }
            // Like the reject and unreject branches further down, this one only forwards, logs and
            // records the action name; no event is raised.
            if (actionItem.GetType() == typeof(RotatePageAction))
            {
                var action = (RotatePageAction)actionItem;
                _iEdit.RotatePage(action.PageID, action.DocID);
                _logger.Info(action.ToString());
                ReportedAction = "RotatePageAction";
            }
            if (actionItem.GetType() == typeof(SplitDocumentAction))
            {
                var action = (SplitDocumentAction)actionItem;
                _iEdit.SplitDocument(action.OrgDocID, action.NewDocID, action.MovedPages);
                _logger.Info(action.ToString()); 
                // The event reuses the IDs passed to IEdit, with OrgDocID as IDOrig and NewDocID
                // as IDNew.
                var arg = new SplitDocumentEventArgs { IDOrig = action.OrgDocID, IDNew = action.NewDocID, MovedPages = action.MovedPages.ToArray() };
                SplitDocument(this, arg);
                ReportedAction = "SplitDocumentAction";
            }
            if (actionItem.GetType() == typeof(RejectDocumentAction))
            {
                var action = (RejectDocumentAction)actionItem;
                _iEdit.RejectDocument(action.DocID, action.RejectNote);
                _logger.Info(action.ToString());
                ReportedAction = "RejectDocumentAction";
            }
            if (actionItem.GetType() == typeof(RejectPageAction))
            {
                var action = (RejectPageAction)actionItem;
                // RejectPage takes the note before the document ID, whereas the other page calls
                // here take the page ID followed by the document ID.
                _iEdit.RejectPage(action.PageID, action.RejectNote, action.DocID);
                _logger.Info(action.ToString());
                ReportedAction = "RejectPageAction";
            }
            if (actionItem.GetType() == typeof(UnrejectDocumentAction))
            {
                var action = (UnrejectDocumentAction)actionItem;
                _iEdit.UnrejectDocument(action.DocID);
                _logger.Info(action.ToString());
                ReportedAction = "UnrejectDocumentAction";
            }
            if (actionItem.GetType() == typeof(UnrejectPageAction))
            {
                var action = (UnrejectPageAction)actionItem;
                _iEdit.UnrejectPage(action.PageID, action.DocID);
                _logger.Info(action.ToString());
                ReportedAction = "UnrejectPageAction";
            }
        }


        #endregion

        #region properties

        /// <summary>
        /// The getter reads straight from IEdit without logging. The setter forwards and then logs,
        /// so setting true logs "set _iEdit.IsInteractive = True", since bool.ToString capitalises.
        /// </summary>
        internal bool IsInteractive
        {
            get { return _iEdit.IsInteractive; }
            set
            {
                _iEdit.IsInteractive = value;
                _logger.Info("set _iEdit.IsInteractive = " + value.ToString());
            }
        }
        /// <summary>
        /// Same pass-through pattern as IsInteractive: reads are unlogged, writes are logged after
        /// IEdit accepts them.
        /// </summary>
        internal bool IsInstantTransfer
        {
            get { return _iEdit.IsInstantTransfer; }
            set
            {
                _iEdit.IsInstantTransfer = value;
                _logger.Info("set _iEdit.IsInstantTransfer = " + value.ToString());
            }
        }
        #endregion

        /// <summary>
        /// The log line is written only after the IEdit call returns, so a throwing call leaves no
        /// entry.
        /// </summary>
        internal void SendPendingChanges()
        {
            _iEdit.SendPendingChanges();
            _logger.Info("_iEdit.SendPendingChanges()");
        }
    }

    #region EventArgs

    /// <summary>
    /// DocGUID starts as null while ClassName starts as an empty string; ReportAction fills both
    /// from a ChangeClassAction.
    /// </summary>
    internal class ClassChangedEventArgs : EventArgs
    {
        internal string DocGUID;
        internal string ClassName = "";
    }

    /// <summary>
    /// Filled from SplitDocumentAction, with MovedPages copied into a new array.
    /// </summary>
    internal class SplitDocumentEventArgs : EventArgs
    {
        internal string IDOrig;
        internal string IDNew;
        internal string[] MovedPages;
    }
    internal class MovePageEventArgs : EventArgs
    {
        internal string PageID;
        internal string DocID;
    }
    /// <summary>
    /// Filled field for field from MergeDocumentAction, with MovedPages copied into a new array.
    /// </summary>
    internal class MergeDocumentEventArgs : EventArgs
    {
        internal string IDRemoved;
        internal string IDRemaining;
        internal string[] MovedPages;
    }
    internal class DeletePageEventArgs : EventArgs
    {
        internal string PageID;
        internal string DocID;
    }
    /// <summary>
    /// Also used for MoveDocumentOutAction, where DeletedPages holds that action's moved pages.
    /// </summary>
    internal class DeleteDocumentEventArgs : EventArgs
    {
        internal string DocID;
        internal string[] DeletedPages;
    }
    internal class CreateDocumentEventArgs : EventArgs
    {
        internal string DocID;
    }
    internal class CopyPageEventArgs : EventArgs
    {
        internal string IDOrig;
        internal string IDNew;
        internal string DocID;
    }
    /// <summary>
    /// Unlike CopyPageEventArgs, IDOrig and IDNew here are document IDs, taken from OrgDocID and
    /// NewDocID.
    /// </summary>
    internal class CopyDocumentEventArgs : EventArgs
    {
        internal string IDOrig;
        internal string IDNew;
        internal string[] NewPages;
    }
    internal class AddPageEventArgs : EventArgs
    {
        internal string PageID;
        internal string DocID;
    }
    /// <summary>
    /// Raised for both AddDocumentAction and MoveDocumentInAction; NewPages holds the new or moved
    /// pages respectively.
    /// </summary>
    internal class AddDocumentEventArgs : EventArgs
    {
        internal string DocID;
        internal string[] NewPages;
    }

    #endregion
}
