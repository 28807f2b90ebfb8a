using System;
using System.Collections.Generic;
using Galtarix.Reporting.Common;
using System.Reflection;
using Galtarix.Reporting.Common.Utils;
using Galtarix.Reporting.Integration.DTO;
using Galtarix.Reporting.Integration.Logging;
using CallTracker = Galtarix.Reporting.Integration.Logging.CallTracker;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// Specifies the exception via the reporting.
    /// </summary>
    public class ReportingException : System.ApplicationException
    {
        /// <summary>
        /// The reporting error
        /// </summary>
        public string ReportingError;

        /// <summary>
        /// Initializes a new instance of the <see cref="ReportingException" /> class.
        /// </summary>
        public ReportingException()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ReportingException"/> class
        /// with a specified error message.
        /// </summary>
        /// <param name="message">Message string</param>
        public ReportingException( string message )
            : base( message )
        {
            // The message is copied into the public field so callers can read it without going
            // through Message.
            ReportingError = message;

            // Every construction writes a warning through Reporting.Logger, so creating this
            // exception has a logging side effect. The logger must already be usable when the
            // exception is built.
            Reporting.Logger.LogWarning( typeof( ReportingException ), message );
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ReportingException"/> class
        /// with a specified error message and a reference to the inner exception 
        /// that is the cause of this exception.
        /// </summary>
        /// <param name="message">Message string</param>
        /// <param name="innerException">Inner exception</param>
        public ReportingException( string message, Exception innerException )
            : base( message, innerException )
        {
            // The message is copied into the public field so callers can read it without going
            // through Message.
            ReportingError = message;

            Reporting.Logger.LogWarning( typeof( ReportingException ), message );
            // innerException must not be null here, because ToString is called on it to log the
            // full inner detail.
            Reporting.Logger.LogWarning( typeof( ReportingException ), "Inner Exception: {0}", innerException.ToString() );
        }

        /// <summary>
        /// Serialization constructor
        /// </summary>
        /// <param name="info">SerializationInfo</param>
        /// <param name="context">StreamingContext</param>
        protected ReportingException( System.Runtime.Serialization.SerializationInfo info,
            System.Runtime.Serialization.StreamingContext context ) : base( info, context )
        {
        }
    }

    /// <summary>
    /// DataContractSerializer serializes only members marked DataMember. Their names form the wire
    /// contract, so renaming a property changes the serialized form.
    /// </summary>
    [System.Runtime.Serialization.DataContract]
    internal class Rules : IRules
    {
        [System.Runtime.Serialization.DataMember] 
        public int DocumentsUnclassified { get; set; }

        [System.Runtime.Serialization.DataMember] 
        public int BatchRuleFailures { get; set; }

        [System.Runtime.Serialization.DataMember] 
        public int BatchProblems { get; set; }

        [System.Runtime.Serialization.DataMember] 
        public int FolderRuleFailures { get; set; }

        [System.Runtime.Serialization.DataMember] 
        public int FolderProblems { get; set; }

        [System.Runtime.Serialization.DataMember] 
        public int DocumentRuleFailures { get; set; }

        [System.Runtime.Serialization.DataMember] 
        public int DocumentProblems { get; set; }

        /// <summary>
        /// The ToString text is used for readable tracing and follows the pattern Name(Field =
        /// value, ...). Keep it in step if members are added.
        /// </summary>
        public override string ToString()
        {
            var sb = new System.Text.StringBuilder( "IRules(" );
            sb.Append( "DocumentsUnclassified = " + DocumentsUnclassified + ", " );
            sb.Append( "BatchRuleFailures = " + BatchRuleFailures + ", " );
            sb.Append( "BatchProblems = " + BatchProblems + ", " );
            sb.Append( "FolderRuleFailures = " + FolderRuleFailures + ", " );
            sb.Append( "FolderProblems = " + FolderProblems + ", " );
            sb.Append( "DocumentRuleFailures = " + DocumentRuleFailures + ", " );
            sb.Append( "DocumentProblems = " + DocumentProblems );
            sb.Append( ")" );

            return sb.ToString();
        }
    }

    /// <summary>
    /// DataContractSerializer serializes only members marked DataMember. Their names form the wire
    /// contract.
    /// </summary>
    [System.Runtime.Serialization.DataContract]
    internal class Separation : ISeparation
    {
        [System.Runtime.Serialization.DataMember] 
        public int CorrectSplits { get; set; }

        [System.Runtime.Serialization.DataMember] 
        public int WrongSplits { get; set; }

        [System.Runtime.Serialization.DataMember] 
        public int MissingSplits { get; set; }

        /// <summary>
        /// ToString lists the three split counters for trace output.
        /// </summary>
        public override string ToString()
        {
            var sb = new System.Text.StringBuilder( "ISeparation(" );
            sb.Append( "CorrectSplits = " + CorrectSplits + ", " );
            sb.Append( "WrongSplits = " + WrongSplits + ", " );
            sb.Append( "MissingSplits = " + MissingSplits );
            sb.Append( ")" );

            return sb.ToString();
        }
    }

    /// <summary>
    ///   Represents an edit reporting session.
    /// </summary>
    internal class Session : ISession, IEdit
    {
        /// <summary>
        /// Each Session has its own tracker, so call traces are kept per instance.
        /// </summary>
        readonly CallTracker _tracker = new CallTracker();

        private ISessionInfo _sessionInfo;
        /// <summary>
        /// A single GUID is created per Session and passed to most edit calls, so the server can
        /// group every change from this session under one batch-edit id. A new Session always gets
        /// a new id.
        /// </summary>
        private string _batchEditId = Guid.NewGuid().ToString();
        private DateTime _starttime;
        
        private EditImpl _editImpl = null;

        /// <summary>
        ///   Initializes a new instance of the <see cref="Session" /> class.
        /// </summary>
        /// <param name="info">The session info.</param>
        internal Session(ISessionInfo info)
        {
            _sessionInfo = info;
            // The start time is taken in UTC, which matches the UtcNow stamps used when batches
            // are opened below.
            _starttime = DateTime.UtcNow;

            // All IEdit calls are forwarded to this object. The second argument is always null
            // when it is created from a plain Session.
            _editImpl = Reporting.CreateEdit( info, null );
        }

        // --- ISession Members ---

        /// <summary>
        ///   Sets whether this is an interactive edit session or not.
        /// </summary>
        /// <value>
        ///   <b>True</b> for an interactive session.
        /// </value>
        public bool IsInteractive 
        { 
            // No state is kept here. The flag lives on the edit object.
            get { return _editImpl.IsInteractive; }
            set { _editImpl.IsInteractive = value; }
        }

        /// <summary>
        ///   Gets or sets whether Instant Transfer mode is activated for this Edit Session
        /// </summary>
        /// <value>
        ///   <b>True</b> for an Instant Transfer session.
        /// </value>
        public bool IsInstantTransfer
        {       
            // No state is kept here. The flag lives on the edit object.
            get { return _editImpl.IsInstantTransfer; }
            set { _editImpl.IsInstantTransfer = value; }
        }

        /// <summary>
        ///   Opens an already existing batch session for the changes in batch and document level. This
        ///   method should be used in the integration of old versions.
        ///   Session type has to be set in order to know in which context is the functionality used.
        /// </summary>
        /// <param name="batch">The batch info</param>
        /// <param name="sessType">The type of the session <see cref="ISessionType"/></param>
        /// <returns>
        ///   <see cref="IBatchSession" /> 
        /// </returns>
        public IBatchSession OpenBatch( IBatchInfo batch, ISessionType sessType )
        { 
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), batch, sessType );
            // The open time is stamped with this machine's UTC clock at the moment of the call,
            // not with the caller's time.
            return Reporting.OpenBatchSession( _sessionInfo, batch, DateTime.UtcNow, sessType );
        }
        
        /// <summary>
        ///   Same as OpenBatch, but take care of timestamps; can use when time is syncronized in
        ///   all components in the system. Should be used instead of OpenBatch, that's here only
        ///   for backward compatibility.
        ///   Session type has to be set in order to know in which context is the functionality used.
        /// </summary>
        /// <param name="batch">The batch info</param>
        /// <param name="when">The date and time of session open</param>
        /// <param name="sessType">The type of the session <see cref="ISessionType"/></param>
        /// <returns>
        ///   <see cref="IBatchSession" /> 
        /// </returns>
        public IBatchSession OpenBatchTimed( IBatchInfo batch, DateTime when, ISessionType sessType )
        { 
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), batch, when, sessType );
            // The caller's timestamp is passed through unchanged. It is only meaningful when
            // component clocks agree, and it should be given in UTC to match the untimed variant.
            return Reporting.OpenBatchSession( _sessionInfo, batch, when, sessType ); 
        }

        /// <summary>
        ///   Creates a new batch and session for reporting the changes in batch and document level. This
        ///   method should be used in the integration ( was earlier marked for testing ).
        ///   Session type has to be set in order to know in which context is the functionality used.
        /// </summary>
        /// <param name="batch">The batch info</param>
        /// <param name="sessType">The type of the session <see cref="ISessionType"/></param>
        /// <returns>
        ///   <see cref="IBatchSession" /> 
        /// </returns>
        public IBatchSession CreateBatch( IBatchInfo batch, ISessionType sessType )
        { 
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), batch, sessType );
            // The current UTC time is used as the creation time. CreateBatchTimed lets the caller
            // supply it instead.
            IBatchSession b = __CreateBatch( batch, DateTime.UtcNow, sessType );
            return b;
        }

        /// <summary>
        ///   Same as CreateBatch, but take care of timestamps; can use when time is syncronized in
        ///   all components in the system. Should be used instead of CreateBatch, that's here only
        ///   for backward compatibility.
        ///   Session type has to be set in order to know in which context is the functionality used.
        /// </summary>
        /// <param name="batch">The batch info</param>
        /// <param name="when">The date and time of session open</param>
        /// <param name="sessType">The type of the session <see cref="ISessionType"/></param>
        /// <returns>
        ///   <see cref="IBatchSession" /> 
        /// </returns>
        public IBatchSession CreateBatchTimed( IBatchInfo batch, DateTime when, ISessionType sessType )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), batch, when, sessType );
            // The caller's timestamp is passed through unchanged. Both creation paths share
            // __CreateBatch.
            IBatchSession b = __CreateBatch(batch, when, sessType);
            return b;
        }

        /// <summary>
        ///   Resumes a batch session. This method should be used where a single server response needs several
        ///   batch calls, which may not be performed through the calling .asmx service.
        /// </summary>
        /// <param name="batchSummaryString">The string serialization of the BatchSummary.</param>
        /// <returns>
        ///   <see cref="IBatchSession" /> 
        /// </returns>
        public IBatchSession ResumeBatch( string batchSummaryString )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), batchSummaryString );
            // A malformed or empty summary string fails here, before the session info is replaced.
            IBatchSummary batchSummary = Galtarix.Reporting.Integration.Internal.BatchSerializer.Deserialize( batchSummaryString );
            // URL or service objects' links from the serialized string  are obsolette, we need
            // to use this session's real service object, built to fit for this call.
            batchSummary.SessionInfo = _sessionInfo;
            // The session is rebuilt from the deserialized summary only. Because SessionInfo was
            // replaced above, all later calls go through this session's service object.
            return new BatchSession( batchSummary );
        }

        /// <summary>
        ///   Authenticate this session in the back office and logon to edit session
        /// </summary>
        /// <param name="userId">The user's id</param>
        /// <param name="userName">The user's name</param>
        /// <param name="isLogonSuccessful">Signal if user logon was successful</param>
        public void Logon( string userId, string userName, bool isLogonSuccessful )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), userId, userName, isLogonSuccessful );
            ( (IEditInternal)_editImpl ).Logon( userId, userName, isLogonSuccessful );
        }

        /// <summary>
        ///   Deauthenticate this session in the back office and logoff from edit session
        /// </summary>
        public void Logoff()
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod() );
            ( (IEditInternal)_editImpl ).Logoff();            
        }
        
        /// <summary>
        ///   Returns an instance for the ISession as IEdit interface. This interface
        ///   can be used to report changes in document level if the current session is
        ///   not batch session.
        /// </summary>
        public IEdit GetEditSession()
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod() );
            // The same instance is returned, so edits through the returned IEdit share this
            // session's batch-edit id and edit object.
            return this;
        }

        /// <summary>
        ///   Sends the changes that were done in previous calls. Call this method only if several
        ///   rest calls are needed in Im.2x level.
        /// </summary>
        public void SendPendingChanges()
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod() );
            // Changes queued by earlier calls on the edit object are sent only when this is
            // called.
            _editImpl.SendPendingChanges();
        }

        #region IEdit Members

        /// <summary>
        ///   Report within the edit that the page or document is moved to somewhere else 
        ///   without ELS operator interaction. The determination what is moved will be done 
        ///   by the document's unique id.
        /// </summary>
        /// <param name="id">The unique id of the moved document.</param>
        /// <param name="pages">The pages (as string[] of each termination pages' pageIndex) that are moved.</param>
        public void MoveDocument(string id, IList<string> pages)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, pages );
            // This move is tagged with the session's batch-edit id. MoveDocumentOut and
            // MoveDocumentIn are not.
            _editImpl.MoveDocument(id, pages, _batchEditId);
        }

        /// <summary>
        ///   Report within the edit that the page or document is moved out of the current batch 
        ///   without ELS operator interaction. The determination what is moved will be done 
        ///   by the document's unique id.
        /// </summary>
        /// <param name="id">The unique id of the moved document.</param>
        /// <param name="pages">The pages (as string[] of each termination pages' pageIndex) that are moved.</param>
        public void MoveDocumentOut(string id, IList<string> pages)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, pages );
            // Unlike MoveDocument, no batch-edit id is passed, so this call is not grouped under
            // this session's id.
            _editImpl.MoveDocumentOut(id, pages);
        }

        /// <summary>
        ///   Report within the edit that the page or document is moved in to the current batch 
        ///   without ELS operator interaction. The determination what is moved will be done 
        ///   by the document's unique id.
        /// </summary>
        /// <param name="id">The unique id of the moved document.</param>
        /// <param name="pages">The pages (as string[] of each termination pages' pageIndex) that are moved.</param>
        public void MoveDocumentIn(string id, IList<string> pages)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, pages );
            // Unlike MoveDocument, no batch-edit id is passed, so this call is not grouped under
            // this session's id.
            _editImpl.MoveDocumentIn(id, pages);
        }

        /// <summary>
        ///   Report within the edit that the whole document that caused the report 
        ///   has been copied to a new document. The new document is the one that caused the report
        ///   and duplicated one is already existing one.
        /// </summary>
        /// <param name="idOrig">The id of the document to change.</param>
        /// <param name="idNew">The id of the new documnet.</param>
        /// <param name="newPages">The pages that were moved to the new document.</param>
        public void CopyDocument(string idOrig, string idNew, IList<string> newPages)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), idOrig, idNew, newPages );
            _editImpl.CopyDocument(idOrig, idNew, newPages);
        }

        /// <summary>
        ///   Report within the edit that the whole folder and document that caused the report 
        ///   has been rejected
        /// </summary>
        /// <param name="id">The id of the document to change.</param>
        /// <param name="rejectNote">Reject comment</param>
        public void RejectDocument(string id, string rejectNote)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, rejectNote );
            _editImpl.RejectDocument(id, rejectNote, _batchEditId);
        }

        /// <summary>
        ///   Report within the edit that the rejected document that caused the report 
        ///   has been unrejected
        /// </summary>
        /// <param name="id">The id of the document to change.</param>
        public void UnrejectDocument(string id)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id );
            _editImpl.UnrejectDocument(id, _batchEditId);
        }

        /// <summary>
        ///   Report within the edit that the document is deleted from db
        /// </summary>
        /// <param name="doc">Document to delete.</param>
        /// <param name="deletedPages">Pages that have been deleted from the document (new way)</param>
        /// <param name="completeProcessing">Processing completed</param>
        public void DeleteDocument( IDocument doc, IList<string> deletedPages, bool completeProcessing )
        {
            // doc must not be null, since its Id is read for logging before anything is forwarded.
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), doc.Id, deletedPages );
            // completeProcessing is passed on together with the batch-edit id.
            _editImpl.DeleteDocument( doc.Id, deletedPages, completeProcessing, _batchEditId );
        }

        /// <summary>
        ///   Report within the edit that the document is deleted from db because of the retention.
        /// </summary>
        /// <param name="docId">The unique id of the document to delete.</param>
        /// <param name="pageCount">The pages count to report as deleted.</param>
        public void DeleteDocumentByRetention(string docId, int pageCount)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), docId, pageCount );
            // The page count is reported as given. No check on zero or negative values is made
            // here.
            _editImpl.DeleteDocumentByRetention(docId, pageCount, _batchEditId );
        }

        /// <summary>
        /// Marks the document as completed in Smart Processing statistics. Intented to be used with documents that are automatically completed.
        /// </summary>
        /// <param name="id">The unique id of the document to complete.</param>
        public void CompleteProcessingDocument( string id )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id );
            // Completion is recorded under this session's batch-edit id.
            _editImpl.MarkAsCompleted( id, _batchEditId );
        }

        /// <summary>
        ///   Report within editor that new document created in db.
        /// </summary>
        /// <param name="id">The Id of the document.</param>
        public void CreateDocument( string id )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id );
            _editImpl.CreateDocument( id );
        }

        /// <summary>
        ///   Report within the edit that the document is splitted to several documents. The orig 
        ///   document id must be already known and sent.
        /// </summary>
        /// <param name="idOrig">The id of the document to split.</param>
        /// <param name="idNew">The id of the new documnet.</param>
        /// <param name="movedPages">The pages that were moved to the new document.</param>
        public void SplitDocument(string idOrig, string idNew, IList<string> movedPages)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), idOrig, idNew, movedPages );
            _editImpl.SplitDocument(idOrig, idNew, movedPages, _batchEditId);
        }

        /// <summary>
        ///   Report within the edit that the document is splitted to several documents. The orig 
        ///   document id must be already known and sent.
        /// </summary>
        /// <param name="idOrig">The id of the document to split.</param>
        /// <param name="idNew">The id of the new documnet.</param>
        /// <param name="movedPages">The pages that were moved to the new document.</param>
        /// <param name="rangesOfPages">All of the movedPages formatted to range format.</param>
        public void SplitDocument(string idOrig, string idNew, IList<string> movedPages, string rangesOfPages)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), idOrig, idNew, movedPages, rangesOfPages );
            // The final argument is fixed at -1 for every split reported through this class.
            _editImpl.SplitDocument(idOrig, idNew, movedPages, rangesOfPages, _batchEditId, -1);
        }

        /// <summary>
        ///   Report within the edit that a document has been merged into another document.
        /// </summary>
        /// <param name="removed"> Document that is removed </param>
        /// <param name="idRemaining">Document id that is remaining</param>
        /// <param name="movedPages">List of the moved pages. These are moved over to new document.</param>
        /// <param name="rangesOfPages">All of the moved pages formatted to range format.</param>
        public void MergeDocument(IDocument removed, string idRemaining, IList<string> movedPages, string rangesOfPages)
        {
            // removed must not be null, since its Id is read before forwarding. Only the id of the
            // removed document is sent.
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), removed.Id, idRemaining, movedPages, rangesOfPages );

            _editImpl.MergeDocument( removed.Id, idRemaining, movedPages, rangesOfPages, _batchEditId );
        }

        /// <summary>
        ///   Report within the edit that the pages are moved from one document to another
        /// </summary>
        /// <param name="sourceDocId">Source document id</param>
        /// <param name="destDocId">Destination document id</param>
        /// <param name="rangesOfPages">All of the moved pages formatted to range format. Page index starts from 0</param>
        public void PagesMoved(string sourceDocId, string destDocId, string rangesOfPages)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), sourceDocId, destDocId, rangesOfPages );
            // Ranges are passed as a string. Page indexes in the range are counted from 0.
            _editImpl.PagesMoved(sourceDocId, destDocId, rangesOfPages, _batchEditId);
        }

        /// <summary>
        ///   Deleting a document index row is allowed only inside a batch session; this always
        ///   throws an <see cref="InvalidOperationException"/>.
        /// </summary>
        /// <param name="idDocument"> Id of the document the index field is in </param>
        /// <param name="fieldName"> Field name of the index field </param>
        /// <param name="rowId">Id of the deleted row in the table</param>
        public void DeleteDocumentFieldRow(string idDocument, string fieldName, int rowId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), idDocument, fieldName, rowId );
            // The call is traced before throwing, so rejected attempts still show up in the call
            // log. Row deletion is reported only through a batch session.
            throw new InvalidOperationException( "Operation is allowed only inside the BatchSession" );
        }

        /// <summary>
        ///   Reports within the edit that the document has been exported
        /// </summary>
        /// <param name="id">Id of the exported document </param>
        /// <param name="exportConnector"> Id of the import/export connector </param>
        /// <param name="exportedId"> Id of the exported document in the export target</param>
        public void ExportDocument(string id, string exportConnector, string exportedId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, exportConnector, exportedId );
            // Exports reported from this class are always sent with completeProcessing false.
            _editImpl.ExportDocument(id, exportConnector, exportedId, false, _batchEditId );
        }

        /// <summary>
        ///   Reports within the edit that the document has been exported
        /// </summary>
        /// <param name="id">Id of the exported document </param>
        /// <param name="exportConnector"> Id of the import/export connector </param>
        /// <param name="exportedId"> Id of the exported document in the export target</param>
        /// <param name="completeProcessing">Not used</param>
        public void ExportDocument(string id, string exportConnector, string exportedId, bool completeProcessing)
        {
            // The completeProcessing flag is dropped. This overload behaves exactly like the
            // three-argument one.
            ExportDocument( id, exportConnector, exportedId );
        }

        /// <summary>
        /// Report within the edit that the suggested class of the document has been changed.
        /// </summary>
        /// <param name="id">Id of the document to change.</param>
        /// <param name="previousTypeId">Previous type Id</param>
        /// <param name="previousTypeVersion">Previous type version</param>
        /// <param name="newTypeId">New type ID</param>
        /// <param name="newTypeVersion">New type version</param>
        public void ChangeSuggestedClass( string id, string previousTypeId, string previousTypeVersion, string newTypeId, string newTypeVersion )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, previousTypeId, previousTypeVersion, newTypeId, newTypeVersion );
            _editImpl.ChangeSuggestedClass( id, previousTypeId, previousTypeVersion, newTypeId, newTypeVersion, _batchEditId );
        }

        /// <summary>
        /// Report within the edit that suggested class have been accepted
        /// </summary>
        /// <param name="id">Document id</param>
        /// <param name="documentTypeId">Document type id</param>
        /// <param name="documentTypeVersion">Document type version</param>
        public void AcceptSuggestedClass( string id, string documentTypeId, string documentTypeVersion )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, documentTypeId, documentTypeVersion );
            _editImpl.AcceptSuggestedClass( id, documentTypeId, documentTypeVersion, _batchEditId );
        }

        /// <summary>
        /// Report within the edit that the confident class of the document has been changed.
        /// </summary>
        /// <param name="id">Id of the document to change.</param>
        /// <param name="previousTypeId">Previous type Id</param>
        /// <param name="previousTypeVersion">Previous type version</param>
        /// <param name="newTypeId">New type ID</param>
        /// <param name="newTypeVersion">New type version</param>
        public void ChangeConfidentClass(string id, string previousTypeId, string previousTypeVersion, string newTypeId, string newTypeVersion)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, previousTypeId, previousTypeVersion, newTypeId, newTypeVersion );
            _editImpl.ChangeConfidentClass( id, previousTypeId, previousTypeVersion, newTypeId, newTypeVersion, _batchEditId );
        }

        /// <summary>
        /// Report within the edit that the form type of the document has been changed.
        /// </summary>
        /// <param name="id">Id of the document to change.</param>
        public void ChangeFormType(string id)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id );
            _editImpl.ChangeFormType( id );
        }

        /// <summary>
        ///   Report within the edit that the page  has been moved to different document. The new page is the one 
        ///   that caused the report and the old one is already existing page . The determination of new page will 
        ///   be done by the page's unique id.
        /// </summary>
        /// <param name="id">Id of the new Page.</param>
        /// <param name="docId"> Id of the old Document.</param>
        public void MovePage(string id, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id );
            // The final argument is fixed at -1, as it is for DeletePage and the range split.
            _editImpl.MovePage(id, docId, _batchEditId, -1);
        }


        /// <summary>
        ///   Report within the edit that the page  has been moved to out of current document. The determination 
        ///   of that page will be done by the page's unique id.
        /// </summary>
        /// <param name="id">Id of the new Page.</param>
        public void MovePageOut(string id)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id );
            _editImpl.MovePageOut(id);
        }

        /// <summary>
        ///   Report within the edit that the page  has been moved in to current document. The determination 
        ///   of that page will be done by the page's unique id.
        /// </summary>
        /// <param name="id">Id of the new Page.</param>
        public void MovePageIn(string id)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id );
            _editImpl.MovePageIn(id);
        }


        /// <summary>
        ///   Report within the edit that the page  has been deleted from document. The page is deleted via the editor. 
        ///   The determination of that page will be done by the page's id.
        /// </summary>
        /// <param name="id">Id of the new Page.</param>
        /// <param name="docId"> Id of the Document.</param>
        /// <param name="pagePosition">Deleted page's position in the current document (pageIndex)</param>
        public void DeletePage(string id, string docId, int pagePosition )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, docId );
            // The position is forwarded as given, with -1 as the final argument.
            _editImpl.DeletePage(id, docId, pagePosition, _batchEditId, -1);
        }

        /// <summary>
        ///   Report within the edit that the new page that caused the report has been copied from an existing page. 
        /// </summary>
        /// <param name="idOrig">The id of the original page.</param>
        /// <param name="idNew">The id of the new page.</param>
        /// <param name="docId">Id of the Document.</param>
        public void CopyPage(string idOrig, string idNew, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), idOrig, idNew, docId );
            _editImpl.CopyPage(idOrig, idNew, docId );
        }

        /// <summary>
        ///   Report within the edit that the page that caused the report has been rotated to new different angle.
        /// </summary>
        /// <param name="id">Id of the new Page.</param>
        /// <param name="docId">Id of the Document.</param>
        public void RotatePage(string id, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, docId );
            _editImpl.RotatePage(id, docId );
        }

        /// <summary>
        ///   Report within the edit that the page has been rejected
        /// </summary>
        /// <param name="id">page id</param>
        /// <param name="rejectNote">Reject comment</param>
        /// <param name="docId">Document id</param>
        public void RejectPage(string id, string rejectNote, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, docId );
            // The reject note is forwarded together with this session's batch-edit id.
            _editImpl.RejectPage(id, rejectNote, docId, _batchEditId);
        }

        /// <summary>
        ///   Report within editor that the new page that caused the report has been scanned to current document by some scanner.
        ///   The page must be scanned while open in editor.
        /// </summary>
        /// <param name="id">The Id of the new page.</param>
        /// <param name="docId">The Id of the document.</param>
        public void ScanPage(string id, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, docId );

            _editImpl.ScanPage(id, docId);
        }

        /// <summary>
        ///   Report within editor that the page that caused the report is annotated
        /// </summary>
        /// <param name="id">The Id of the new page.</param>
        /// <param name="docId">The Id of the document.</param>
        public void AnnotatePage(string id, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, docId );

            _editImpl.AnnotatePage(id, docId);
        }

        /// <summary>
        ///   Report within editor that the page that caused the report is replaced
        /// </summary>
        /// <param name="id">The Id of the new page.</param>
        /// <param name="docId">The Id of the document.</param>
        public void ReplacePage(string id, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, docId );

            _editImpl.ReplacePage(id, docId);
        }

        /// <summary>
        ///   Report within the edit that the rejected page has been unrejected,
        ///   no edit is done however. 
        /// </summary>
        /// <param name="id">The Id of the document or page to change.</param>
        /// <param name="docId">The Id of the document.</param>
        public void UnrejectPage(string id, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, docId );

            // Unrejecting is grouped under the batch-edit id, like rejecting.
            _editImpl.UnrejectPage(id, docId, _batchEditId);
        }

        /// <summary>
        ///   Report within the edit that the page that caused the report has been redacted.
        /// </summary>
        /// <param name="id">Id of the Page.</param>
        /// <param name="docId">Id of the Document.</param>
        public void RedactPage(string id, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), id, docId );
            _editImpl.RedactPage( id, docId );
        }

        /// <summary>
        /// Report within the edit that an annotation of the page has been deleted
        /// </summary>
        /// <param name="docId">Document Id</param>
        /// <param name="pageId">Page Id</param>
        public void DeleteAnnotation( string docId, string pageId )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), docId, pageId );
            _editImpl.DeleteAnnotation( docId, pageId );
        }

        /// <summary>
        /// Override document problem
        /// </summary>
        /// <param name="docId">Document Id</param>
        public void OverrideDocumentProblem( string docId )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), docId );
            _editImpl.OverrideDocumentProblem( docId );
        }

        /// <summary>
        /// Remove override from document problem
        /// </summary>
        /// <param name="docId">Document Id</param>
        public void RestoreDocumentProblem( string docId )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), docId );
            _editImpl.RestoreDocumentProblem( docId );
        }

        /// <summary>
        /// Override folder problem
        /// </summary>
        /// <param name="folderId">Folder Id</param>
        public void OverrideFolderProblem( string folderId )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), folderId );
            _editImpl.OverrideFolderProblem( folderId );
        }

        /// <summary>
        /// Remove override from folder problem
        /// </summary>
        /// <param name="folderId">Folder Id</param>
        public void RestoreFolderProblem( string folderId )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), folderId );
            _editImpl.RestoreFolderProblem( folderId );
        }

        /// <summary>
        /// Mask page
        /// </summary>
        /// <param name="pageId">Page Id</param>
        /// <param name="docId">Document Id</param>
        public void MaskPage( string pageId, string docId )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), docId, pageId );
            _editImpl.MaskPage( pageId, docId );
        }

        /// <summary>
        /// Generic document action without any page.
        /// </summary>
        /// <param name="actionId">Action Id</param>
        /// <param name="docId">Document Id</param>
        public void GeneralDocAction(int actionId, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), actionId, docId );
            // Action ids are plain integers passed through without validation.
            _editImpl.GeneralDocAction( actionId, docId );
        }

        /// <summary>
        /// Generic document action with document and page action
        /// </summary>
        /// <param name="docActionId">Document Action Id</param>
        /// <param name="docId">Document Id</param>
        /// <param name="pageActionId">Page Action Id</param>
        /// <param name="pages">Array of pages</param>
        public void GeneralDocAction( int docActionId, string docId, int pageActionId, IList<string> pages )
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), docActionId, docId, pageActionId, pages );
            // The document action and the page action are reported in one call for the given page
            // list.
            _editImpl.GeneralDocAction( docActionId, docId, pageActionId, pages );
        }

        /// <summary>
        /// General page action
        /// </summary>
        /// <param name="actionId">Action Id</param>
        /// <param name="pageId">Page Id</param>
        /// <param name="docId">Document Id that the page belongs to</param>
        public void GeneralPageAction(int actionId, string pageId, string docId)
        {
            _tracker.Log( this, MethodInfo.GetCurrentMethod(), actionId, pageId, docId );
            _editImpl.GeneralPageAction( actionId, pageId, docId );
        }

        #endregion // IEdit members

        #region Private methods

        private IBatchSession __CreateBatch(IBatchInfo batch, DateTime when, ISessionType sessType)
        {
            // Both CreateBatch and CreateBatchTimed funnel through here, so the session info given
            // at construction is always used.
            return Reporting.CreateBatchSession( _sessionInfo, batch, when, sessType );
        }
        
        #endregion // Private methods
    }

    /// <summary>
    /// DataContractSerializer serializes only members marked DataMember. Renaming a property
    /// changes the contract.
    /// </summary>
    [System.Runtime.Serialization.DataContract]
    internal class DocumentPerformance : IDocumentPerformance
    {
        [System.Runtime.Serialization.DataMember]
        public int TimeSpent { get; set; }
        [System.Runtime.Serialization.DataMember]
        public int KeyStrokes { get; set; }
        [System.Runtime.Serialization.DataMember]
        public int TimeInOcr { get; set; }
        [System.Runtime.Serialization.DataMember]
        public int TimeInExtraction { get; set; }
        [System.Runtime.Serialization.DataMember]
        public int TimeInClassification { get; set; }

        /// <summary>
        /// ToString lists every counter so the whole object shows up in logs.
        /// </summary>
        public override string ToString()
        {
            var sb = new System.Text.StringBuilder( "IDocumentPerformance(" );
            sb.Append( "TimeSpent = " + TimeSpent + ", " );
            sb.Append( "KeyStrokes = " + KeyStrokes + ", " );
            sb.Append( "TimeInOcr = " + TimeInOcr + ", " );
            sb.Append( "TimeInExtraction = " + TimeInExtraction + ", " );
            sb.Append( "TimeInClassification = " + TimeInClassification );
            sb.Append( ")" );

            return sb.ToString();
        }
    }
}
