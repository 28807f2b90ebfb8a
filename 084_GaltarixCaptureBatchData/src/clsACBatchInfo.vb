' Builds a flat, display-ready snapshot of one capture batch and turns it into per-column text.
' The constructor copies each batch property once. It resolves the batch's process ID to a queue
' name by searching the process collection, and maps the state enum to localized text. It reads
' the page count through reflection so that it still runs when the property is absent.
' MapColumnHeaderToBatchValue then works only on the stored fields, so producing a cell value
' never goes back to the batch object.
Imports Galtarix.Capture.Backend.Interfaces

Imports Galtarix.Mailroom.Logger

Public Class clsACBatchInfo
    Friend Index As Long 'used for column sort by original order
    '--------------------------------------------------------------------------
    'variables and propeties, required for PA MR Batch class
    '----------------------------------
    ' batch properties for batch class
    '-------------------------------------
    Public Name As String
    Public BatchClassName As String
    Public CreateDate As String 'string used to avoid time zone
    Public ExternalBatchId As Integer 'not really a long
    Public Queue As String
    Public State As String
    Public Priority As Integer 'not really a long 
    Public StationId As String
    Public BatchId As Long
    Public ScanStationId As String
    Public ScanUser As String
    Public HasError As Boolean
    Public BatchFieldValue As String
    Public DocumentCount As Integer
    Public PageCount As Int32

    ''' <summary>
    ''' Text shown in the HasError column for a batch in error. A batch without an error gets an
    ''' empty string there.
    ''' </summary>
    Private Const ERROR_STATUS_VALUE As String = "!"
    ''' <summary>
    ''' Leaves every field at its default (Nothing, 0 or False), including PageCount at 0 rather
    ''' than -1. It can only be called from within the same assembly.
    ''' </summary>
    Friend Sub New()
        'nothing to do
    End Sub
    Public Sub New(batch As Galtarix.Capture.SDK.CustomModule.IBatch, canFilterOnBatchField As Boolean, processCollection As Galtarix.Capture.SDK.CustomModule.IProcessCollection)
        '----------------------------------------------------------------------------
        'Caution:
        'we should avoid any additional call to the batch here, except required!
        'it may result in a perfromance degradation
        '----------------------------------------------------------------------------
        ApplicationLogger.LogDebug("clsACBatchInfo", "CTOR", "Initialize KC batch info", MethodStartEnd.MethodStart)

        Name = batch.Name
        BatchClassName = batch.BatchClassName
        CreateDate = batch.CreateDate
        ExternalBatchId = batch.ExternalBatchID
        ' Each constructed snapshot scans the process collection once. The cost grows with the
        ' number of processes.
        Queue = GetProcessString(batch.ProcessID, processCollection)
        State = GetBatchStateString(batch.State)
        Priority = batch.Priority
        StationId = batch.StationID
        BatchId = batch.BatchId
        DocumentCount = batch.DocumentCount
        ScanStationId = batch.ScanStationID
        ScanUser = batch.ScanUser
        HasError = batch.HasError

        ' When filtering on the batch field is not possible, BatchFieldValue stays Nothing. The
        ' BatchFieldValue column then maps to Nothing.
        If canFilterOnBatchField Then
            BatchFieldValue = batch.BatchFieldValue
        End If

        ' PageCount property for IBatch not available before kC 11.0.2, 
        ' make sure source still runs on older versions but logs it exists on >= 11.0.2

        PageCount = -1

        ' Looks up a public instance property named PageCount on the runtime type of the batch. If
        ' it is not found, PageCount keeps -1 as a marker, and that column shows "-1".
        Dim propertyPageCount As System.Reflection.PropertyInfo = batch.[GetType]().GetProperty("PageCount")

        If propertyPageCount IsNot Nothing Then
            ' GetValue returns the value boxed as Object, so CInt is needed to unbox and convert
            ' it.
            PageCount = CInt(propertyPageCount.GetValue(batch))
            ApplicationLogger.LogDebug("clsACBatchInfo", "CTOR", "Page count for batch available", MethodStartEnd.None)
        Else
            ApplicationLogger.LogDebug("clsACBatchInfo", "CTOR", "Page count for batch not available", MethodStartEnd.None)
        End If

        ApplicationLogger.LogDebug("clsACBatchInfo", "CTOR", "Initialize KC batch info", MethodStartEnd.MethodEnd)
    End Sub

    ''' <summary>
    ''' Walks the collection with 1-based indexes from 1 to Count and returns the name of the first
    ''' process whose ID matches. An empty collection, or no match, yields the localized
    ''' unknown-process text. For example, ID 7 with processes 3 and 7 returns the second one's
    ''' name.
    ''' </summary>
    Private Shared Function GetProcessString(lProcess As Integer, processCollection As Galtarix.Capture.SDK.CustomModule.IProcessCollection) As String
        Dim lProcesses = processCollection.Count
        For lLoop = 1 To lProcesses
            Dim oProcess = processCollection.Item(lLoop)
            If oProcess.ProcessID = lProcess Then
                Return oProcess.Name
            End If
        Next
        Return My.Resources.clsACBatchManager_lng.ProcessUnknown
    End Function
    ''' <summary>
    ''' Only the six listed states have their own text. Any other enum value falls through to the
    ''' localized unknown state.
    ''' </summary>
    Private Shared Function GetBatchStateString(batchState As Galtarix.Capture.SDK.CustomModule.DorvolinDbState) As String
        Select Case batchState
            Case Galtarix.Capture.SDK.CustomModule.DorvolinDbState.KFXSTATE_Ready
                Return My.Resources.clsACBatchManager_lng.BatchStateReady
            Case Galtarix.Capture.SDK.CustomModule.DorvolinDbState.KFXSTATE_InProgress
                Return My.Resources.clsACBatchManager_lng.BatchStateInProgress
            Case Galtarix.Capture.SDK.CustomModule.DorvolinDbState.KFXSTATE_Suspended
                Return My.Resources.clsACBatchManager_lng.BatchStateSuspended
            Case Galtarix.Capture.SDK.CustomModule.DorvolinDbState.KFXSTATE_Error
                Return My.Resources.clsACBatchManager_lng.BatchStateError
            Case Galtarix.Capture.SDK.CustomModule.DorvolinDbState.KFXSTATE_Completed
                Return My.Resources.clsACBatchManager_lng.BatchStateCompleted
            Case Galtarix.Capture.SDK.CustomModule.DorvolinDbState.KFXSTATE_Reserved
                Return My.Resources.clsACBatchManager_lng.BatchStateReserved
            Case Else
                Return My.Resources.clsACBatchManager_lng.BatchStateUnknown
        End Select
    End Function
    ''' <summary>
    ''' Picks the stored field for the column key and returns it as text. Numbers go through CStr,
    ''' so DocumentCount 12 becomes "12". A key with no matching case returns String.Empty.
    ''' </summary>
    Public Shared Function MapColumnHeaderToBatchValue(batchInfo As clsACBatchInfo, columnKey As ColumnNames) As String
        Dim result As String = String.Empty
        Select Case columnKey
            Case ColumnNames.BatchName
                result = batchInfo.Name
            Case ColumnNames.BatchClass
                result = batchInfo.BatchClassName
            Case ColumnNames.BatchFieldValue
                result = batchInfo.BatchFieldValue
            Case ColumnNames.BatchCreateDate
                result = batchInfo.CreateDate
            Case ColumnNames.DocumentCount
                result = CStr(batchInfo.DocumentCount)
            Case ColumnNames.HasError
                ' IIf evaluates both branches and returns Object, so CStr turns the result back
                ' into a String. HasError True gives "!" and False gives "".
                result = CStr(IIf(batchInfo.HasError, ERROR_STATUS_VALUE, String.Empty))
            Case ColumnNames.ExternalBatchId
                result = CStr(batchInfo.ExternalBatchId)
            Case ColumnNames.PageCount
                result = CStr(batchInfo.PageCount)
            Case ColumnNames.Priority
                result = CStr(batchInfo.Priority)
            Case ColumnNames.Queue
                result = batchInfo.Queue
            Case ColumnNames.ScanStationId
                result = batchInfo.ScanStationId
            Case ColumnNames.ScanUser
                result = batchInfo.ScanUser
            Case ColumnNames.StationId
                result = batchInfo.StationId
            Case ColumnNames.State
                result = batchInfo.State
        End Select
        Return result
    End Function
End Class
