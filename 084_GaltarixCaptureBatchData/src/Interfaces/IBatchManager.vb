' Contract for a disposable batch manager. It covers logging into a runtime session and finding,
' opening, selecting, closing and deleting batches. It also filters which batches are offered and
' raises events for logging, batch availability, batch closing and batch selection. ActiveBatch
' exposes the batch that is currently open.
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Mailroom.Logger

Namespace Interfaces
Public Interface IBatchManager
    Inherits IDisposable
    ''' <summary>
    ''' Credentials are shared by default unless bShareCredentials is passed as False.
    ''' </summary>
    Sub LoginToRuntimeSession(bShowDialog As Boolean, userName As String, password As String, Optional bShareCredentials As Boolean = True)
    Event BeforeBatchClose(newBatchState As DorvolinDbState)
    Event BatchAvailable()
    Event Log(ByVal message As String, ByVal functionName As String, errorType As LogLevels)
    ''' <summary>
    ''' The batch collection and the selected batch name are passed ByRef, so a handler can replace
    ''' the collection and return its choice through selectedBatchName.
    ''' </summary>
    Event ShowSelectBatchWindow(ByRef batchCollectionInfo As BatchCollectionInfo, filterData As BatchFilteringData, ByVal batchFieldNames As List(Of String), ByVal publishedBatchClasses As List(Of String), ByVal moduleId As String, ByRef selectedBatchName As String)
    ReadOnly Property ActiveBatch As IBatch
    Function BatchOpenById(batchId As Integer) As Boolean
    Function BatchOpenNext() As Boolean
    Function BatchOpen(batch As IBatch) As Boolean
    Function BatchSelect(msgBoxTitle As String) As Boolean
    Sub BatchCloseWithModuleId(moduleId As String, eNewState As DorvolinDbState)
    ''' <summary>
    ''' With no state given, the batch closes as DorvolinDbBatchReady with exception code 0 and an empty
    ''' exception text.
    ''' </summary>
    Sub BatchClose(partialBatchRelease As Boolean, Optional eNewState As DorvolinDbState = DorvolinDbState.DorvolinDbBatchReady, Optional lException As Integer = 0, Optional strException As String = "")
    Sub BatchDelete()
    Function GetAvailableBatchCollection() As BatchCollectionInfo
    ''' <summary>
    ''' Every argument is ByRef, so an implementation can write values back to the caller's
    ''' variables; bRaise defaults to False.
    ''' </summary>
    Sub WriteErrorLog(ByRef lErrCode1 As Integer, ByRef lErrCode2 As Integer, ByRef lErrCode3 As Integer, ByRef strSource As String, ByRef lLineNum As Integer, ByRef strDesc As String, Optional ByRef bRaise As Boolean = False)
    Property ByPassBoost() As Boolean
    ReadOnly Property BatchNotificationAvailable() As Boolean
    ReadOnly Property SupportsReporting() As Boolean
    ReadOnly Property UniqueID() As String
    ' Batch Filtering Data Methods
    Sub SetBatchFilter(filterData As BatchFilteringData)
    Function GetPublishedBatchClassCollection() As List(Of String)
    Function GetBatchFieldNamesCollection() As List(Of String)
    Function GetBatchFieldValuesCollection(batchFieldName As String) As List(Of String)
    ReadOnly Property CanFilterOnBatchField() As Boolean
    Sub SetBatchFilter(filterStringXml As String)
    Function GetActiveBatchInfo() As clsACBatchInfo
End Interface


End Namespace
