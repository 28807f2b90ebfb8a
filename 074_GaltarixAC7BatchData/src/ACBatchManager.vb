' Manages batch work for a processing module through a batch runtime session: it lists available
' batches and opens one by external ID, as the next in the queue, or through a selection dialog.
' It also closes, deletes or suspends the open batch. When m_oRuntimeSessionKC10 is set, listing
' and next-batch retrieval go through that session's stored filter; otherwise they go through
' m_oRuntimeSession with process ID and state filters. Every open path ends by checking that the
' batch image folder exists and is writable, and closes the batch as suspended if it is not.
' m_oActiveBatch is the shared state: the open methods set it, and close, delete and the error
' paths clear it.
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.ComponentModel
Imports System.Threading
Imports System.Xml
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Galtarix.AC7.BatchDef
Imports ACDB


Partial Public Class ACBatchManager
    Implements IDisposable

    ''' <summary>
    ''' Stored by each open method in m_bmOpenMode; by batch is the default for all of them.
    ''' </summary>
    Enum bmProcessMode
        bmProcessByBatch
        bmProcessByDoc
    End Enum
    ''' <summary>
    ''' Chooses which states BatchOpenNext asks for on the m_oRuntimeSession path; the KC10 path
    ''' ignores it.
    ''' </summary>
    Enum eBatchStateFilter
        BatchStateReadyOnly
        BatchStateReadyOrSuspended
    End Enum
    ''' <summary>
    ''' Declared for clients to receive log messages with the calling function name and severity.
    ''' </summary>
    Public Event Log(ByVal sMessage As String, ByVal sFunction As String, ByVal ErrorType As Logger.ErrorTypes)
    ''' <summary>
    ''' Raised before the active batch is closed, so clients can release their own references to it
    ''' first.
    ''' </summary>
    Public Event BeforeBatchClose()
    Public Event BatchAvailable()
    Private Const THIS_FILE As String = "BatchManager"
    ''' <summary>
    ''' Error logging goes through m_oLogin when it is set and falls back to m_oLogin2; see
    ''' WriteErrorLog.
    ''' </summary>
    Dim m_oLogin As Login
    Dim m_oLogin2 As ACDB_8SP4.Login2
    Dim m_oBatchManagerInfo As BatchManagerInfo
    Dim m_RegRoot As String = ""
    ''' <summary>
    ''' Older session used for process collections, custom data folders, the install path and
    ''' unfiltered batch queries.
    ''' </summary>
    Dim m_oRuntimeSession As ACDB.RuntimeSession
    ''' <summary>
    ''' Newer session; when it is Nothing, every filtering feature returns an empty or False result.
    ''' </summary>
    Dim m_oRuntimeSessionKC10 As ACDB10.RuntimeSession
    ''' <summary>
    ''' The batch this manager currently holds open; Nothing means no batch is open.
    ''' </summary>
    Dim m_oActiveBatch As Batch
    Dim m_strUniqueId As String
    Dim m_strApplicationName As String
    Dim m_strVersion As String
    ''' <summary>
    ''' Process ID passed to batch queries and to Batch.BatchOpen when locking, so only batches for
    ''' this process are seen.
    ''' </summary>
    Dim m_lProcessID As Integer
    Dim m_bmOpenMode As bmProcessMode
    Dim m_iFirstDoc As Short
    Dim m_iLastDoc As Short
    ''' <summary>
    ''' Defaults to ready-or-suspended; only the BatchStateFilter property changes it.
    ''' </summary>
    Private m_BatchStateFilter As eBatchStateFilter = eBatchStateFilter.BatchStateReadyOrSuspended
    Private m_MsgBoxTitle As String
    Private m_PrivateFolder As String
    ''' <summary>
    ''' Last filter XML the session accepted, kept with its disabled criteria so the dialog can show
    ''' them again.
    ''' </summary>
    Private m_batchFilterXML As String = String.Empty
    ''' <summary>
    ''' Object form of m_batchFilterXML; it is shared with the filter dialog and rebuilt on each
    ''' successful SetBatchFilter.
    ''' </summary>
    Private m_FilterData As clsKCBatchFilteringData
    Private m_filterChanged As Boolean = False

    ''' <summary>
    ''' Exists only while BatchSelect runs; its events drive the handlers at the end of this class.
    ''' </summary>
    Private WithEvents m_ofrmBatchSelect As frmBatchSelect

    ''' <summary>
    ''' True only when AscentInfo reports a capture version above zero.
    ''' </summary>
    Public ReadOnly Property BatchNotificationAvailable() As Boolean
        Get
            Return (AscentInfo.CaptureVersion > 0)  '3.3.5 step 1 defect 40967
        End Get
    End Property

    Public ReadOnly Property BatchManagerInfo() As BatchManagerInfo
        Get
            Return m_oBatchManagerInfo
        End Get
    End Property

    ''' <summary>
    ''' Sends the error to whichever login object exists, preferring m_oLogin; when neither is set,
    ''' the call does nothing. bRaise is passed through unchanged.
    ''' </summary>
    Public Sub WriteErrorLog(ByRef lErrCode1 As Integer, ByRef lErrCode2 As Integer, ByRef lErrCode3 As Integer, ByRef strSource As String, ByRef lLineNum As Integer, ByRef strDesc As String, Optional ByRef bRaise As Boolean = False)
        If Not m_oLogin Is Nothing Then
            m_oLogin.LogError(lErrCode1, lErrCode2, lErrCode3, strSource, lLineNum, strDesc, bRaise)
        ElseIf Not m_oLogin2 Is Nothing Then
            m_oLogin2.LogError(lErrCode1, lErrCode2, lErrCode3, strSource, lLineNum, strDesc, bRaise)
        End If
    End Sub

    ''' <summary>
    ''' Default property, so a caller can write manager("moduleId") to get that module's custom data
    ''' folder from the runtime session.
    ''' </summary>
    Default Public ReadOnly Property CustomDataFolder(ByVal sModuleID As String) As String
        Get
            Return m_oRuntimeSession.CustomDataFolder(sModuleID)
        End Get
    End Property
    ''' <summary>
    ''' Copies the KC10 session's batch field names into a managed list, reading the COM collection
    ''' 1-based. The list is empty when there is no KC10 session.
    ''' </summary>
    Public Function GetBatchFieldNamesCollection() As List(Of String)
        Dim listBF As New List(Of String)
        If Not m_oRuntimeSessionKC10 Is Nothing Then
            ' The True argument is passed through unchanged to the session call.
            Dim myBatchFields As ACDB10.BatchFieldNamesCollection = m_oRuntimeSessionKC10.BatchFieldNamesCollection(True)
            Dim itemName As String
            For i As Integer = 1 To myBatchFields.Count
                itemName = myBatchFields.Item(i)
                listBF.Add(itemName)
            Next i
        End If
        Return listBF
    End Function
    ''' <summary>
    ''' Lists the distinct values of one batch field for the filter dialog's value picker. The list
    ''' is empty when there is no KC10 session.
    ''' </summary>
    Public Function GetBatchFieldValuesCollection(ByVal sBatchFieldName As String) As List(Of String)
        Dim listBFV As New List(Of String)
        If Not m_oRuntimeSessionKC10 Is Nothing Then
            Dim myBatchFieldValues As ACDB10.BatchFieldValuesCollection = m_oRuntimeSessionKC10.BatchFieldValuesCollection(sBatchFieldName)
            Dim itemValue As String
            For i As Integer = 1 To myBatchFieldValues.Count
                itemValue = myBatchFieldValues.Item(i)
                listBFV.Add(itemValue)
            Next i
        End If
        Return listBFV
    End Function
    ''' <summary>
    ''' Sends the filter to the session with disabled criteria removed, but on success stores the
    ''' full XML. Both m_batchFilterXML and m_FilterData then reflect what the user sees, including
    ''' unchecked criteria. Returns False without a KC10 session or when the session rejects the
    ''' filter.
    ''' </summary>
    Public Function SetBatchFilter(ByVal sFilterStringXML As String) As Boolean
        If Not m_oRuntimeSessionKC10 Is Nothing Then
            Dim bsuccess As Boolean = m_oRuntimeSessionKC10.SetBatchFilter(Me.cleanUpFilterXML(sFilterStringXML))
            If bsuccess Then
                'We save the last batch filter XML
                deserializeFilteringData(sFilterStringXML)
            End If
            Return bsuccess
        End If
        Return False
    End Function
    ''' <summary>
    ''' Loads the filter XML and deletes every FilterCriteria child whose Enabled element is
    ''' 'false'. For example, a list with criteria marked true, false and true goes to the session
    ''' with two entries.
    ''' </summary>
    Private Function cleanUpFilterXML(ByVal richFilterXML As String) As String
        Dim xmlDoc As New System.Xml.XmlDocument()
        ' Keeps LoadXml from resolving external resources referenced by the filter XML.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.LoadXml(richFilterXML)
        'Select node where filter is not enabled
        Dim xmlNodelist As XmlNodeList = xmlDoc.SelectNodes("/FilterCriteriaList/FilterCriteria[Enabled='false']")
        Dim xmlParentNode As XmlNode = xmlDoc.SelectSingleNode("/FilterCriteriaList")
        ' The matches are copied into a list first because removing nodes while enumerating a live
        ' XmlNodeList would disturb the loop.
        For Each node As XmlNode In xmlNodelist.Cast(Of XmlNode)().ToList()
            xmlParentNode.RemoveChild(node)
        Next

        Return xmlDoc.OuterXml
    End Function
    ''' <summary>
    ''' Stores the raw XML and replaces m_FilterData with a fresh object parsed from it. Any form
    ''' holding the old object must be rebound afterwards, as the dialog handlers do.
    ''' </summary>
    Private Sub deserializeFilteringData(ByVal sFilterXML As String)
        m_batchFilterXML = sFilterXML
        m_FilterData = New clsKCBatchFilteringData
        Dim deserializer As New XmlSerializer(m_FilterData.GetType)
        Dim textReader As New StringReader(sFilterXML)
        Dim xmlReader As XmlReader = XmlReader.Create(textReader)

        m_FilterData = CType(deserializer.Deserialize(xmlReader), clsKCBatchFilteringData)
    End Sub
    ''' <summary>
    ''' Serializes the current m_FilterData, including edits the filter dialog made to that shared
    ''' object, back into XML for SetBatchFilter.
    ''' </summary>
    Private Function serializeFilterData() As String
        Dim Serializer As New XmlSerializer(m_FilterData.GetType)
        Dim textWriter As New StringWriter
        Dim xmlText As String = String.Empty

        Serializer.Serialize(textWriter, m_FilterData)
        xmlText = textWriter.ToString
        textWriter.Close()

        Return xmlText
    End Function
    ''' <summary>
    ''' Uses the folder one level above Application.UserAppDataPath, which drops its version
    ''' segment. The file name embeds the unique ID, so a unique ID of ABC gives
    ''' _BatchFilterABC.xml.
    ''' </summary>
    Private Function GetFilterXMLPath() As String
        ' Get application data path
        ' Store the current user's filter c:\Documents and Settings\[user]\Application data
        Return Path.Combine(Directory.GetParent(Application.UserAppDataPath).FullName, "_BatchFilter" & m_strUniqueId & ".xml")
    End Function
    ''' <summary>
    ''' Returns the saved per-user filter file, or an empty FilterCriteriaList document when the
    ''' file cannot be read.
    ''' </summary>
    Private Function GetFilterXML() As String
        Dim xmlFilter As String = "<?xml version=""1.0""?><FilterCriteriaList/>"

        Dim sr As StreamReader = Nothing

        Try
            ' Create an instance of StreamReader to read from a file.
            sr = New StreamReader(GetFilterXMLPath())

            xmlFilter = sr.ReadToEnd()

        Catch ex As Exception
            ' Expected exceptions (E.g. FileNotFound) 
            ' Give in default behavior
        Finally
            If Not IsNothing(sr) Then
                sr.Close()
            End If
        End Try
        Return xmlFilter
    End Function
    ''' <summary>
    ''' Writes m_FilterData to the per-user filter file, overwriting it and holding it exclusively
    ''' while writing. The stream is closed whether or not serialization fails.
    ''' </summary>
    Private Sub SaveFilterXML()
        Dim Serializer As New XmlSerializer(m_FilterData.GetType)

        Dim fs As Stream = Nothing
        Try
            fs = New FileStream(GetFilterXMLPath(), FileMode.Create, FileAccess.Write, FileShare.None)
            Serializer.Serialize(fs, m_FilterData)
        Catch ex As Exception
            ' Expected exceptions (E.g. File lock.) 
            Throw ex
        Finally
            If Not IsNothing(fs) Then
                fs.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' False without a KC10 session; otherwise the session decides.
    ''' </summary>
    Public ReadOnly Property CanFilterOnBatchField As Boolean
        Get
            If Not m_oRuntimeSessionKC10 Is Nothing Then
                Return m_oRuntimeSessionKC10.CanFilterOnBatchField()
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property UniqueID() As String
        Get
            Return m_strUniqueId
        End Get
    End Property
    Public ReadOnly Property InstallPath() As String
        Get
            Return m_oRuntimeSession.InstallPath
        End Get
    End Property

    Public ReadOnly Property ActiveBatch() As Batch
        Get
            ActiveBatch = m_oActiveBatch
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 rather than failing when no batch is open.
    ''' </summary>
    Public ReadOnly Property DocumentCount() As Integer
        Get
            If m_oActiveBatch Is Nothing Then
                DocumentCount = 0
            Else
                DocumentCount = m_oActiveBatch.DocumentCount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Finds a batch by ExternalBatchID and reads one named custom storage string from it. An empty
    ''' string comes back when no batch matches.
    ''' </summary>
    Public ReadOnly Property CustomStorageString(ByVal lBatchId As Integer, ByVal strName As String) As String
        Get
            Dim oActiveBatch As Batch = Nothing
            Dim oBatchCollection As BatchCollection
            Dim lBatchNum As Integer
            Dim strTempCustomName As String

            ' This handler only covers the collection query and the search loop.
            On Error GoTo error_handler

            ' The filter value 1 and state value 0 are the same as in BatchOpen, so both search
            ' the same collection.
            oBatchCollection = m_oRuntimeSession.BatchCollection(CType(1, DorvolinDbFilter), m_lProcessID, CType(0, DorvolinDbState), True)
            With oBatchCollection
                'KIC396: Change the code to use the ExternalBatchID for compatibility with ScanOEM_8SP5
                For lBatchNum = 1 To .Count
                    oActiveBatch = .Item(lBatchNum)
                    If oActiveBatch.ExternalBatchID = lBatchId Then
                        Exit For
                    End If
                Next
                ' A VB For loop that runs to completion leaves its counter at Count + 1. With 3
                ' batches and no match, lBatchNum ends at 4, which marks "not found" here.
                If lBatchNum > .Count Then
                    CustomStorageString = ""
                    Exit Property
                End If
            End With
            ' Error handling is switched off before the read, so a failure in CustomStorageString
            ' propagates to the caller instead of being logged here.
            On Error GoTo 0
            strTempCustomName = strName
            CustomStorageString = oActiveBatch.CustomStorageString(strTempCustomName)
            Exit Property

' Logs the failure with bRaise True and sets the result to an empty string.
error_handler:
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.CustomStorageString", Erl, Err.Description, True)
            CustomStorageString = ""
        End Get
    End Property

    ''' <summary>
    ''' Searches the collection for the batch whose ExternalBatchID matches, then locks it and
    ''' checks its image folder. Returns False when no batch matches. On any failure, m_oActiveBatch
    ''' is cleared, the error is logged, and the exception is rethrown.
    ''' </summary>
    Public Function BatchOpen(ByVal lBatchId As Integer, Optional ByVal OpenMode As bmProcessMode = bmProcessMode.bmProcessByBatch) As Boolean
        Dim theBatch As Batch
        Dim oBatchCollection As BatchCollection
        Dim i As Integer
        Try
            m_bmOpenMode = OpenMode
            m_oActiveBatch = Nothing
            oBatchCollection = m_oRuntimeSession.BatchCollection(CType(1, DorvolinDbFilter), m_lProcessID, CType(0, DorvolinDbState), True)
            With oBatchCollection
                'KIC396: Change the code to use the ExternalBatchID
                For i = 1 To .Count
                    theBatch = .Item(i)
                    If theBatch.ExternalBatchID = lBatchId Then
                        m_oActiveBatch = theBatch
                        Exit For
                    End If
                Next i
            End With
            oBatchCollection = Nothing
            ' Dropping the collection reference and collecting lets the runtime release the COM
            ' collection before the batch is locked.
            System.GC.Collect()
            If m_oActiveBatch Is Nothing Then
                BatchOpen = False
            Else
                ' Locking happens before the folder check, so a folder failure closes a batch this
                ' process holds.
                BatchLock()
                Try
                    CheckImageFolder()
                Catch ex As Exception
                    ' Puts the batch back as suspended in the suspend queue with exception code
                    ' 200 and the check's message. The rethrow then reaches the outer catch, which
                    ' clears m_oActiveBatch.
                    m_oActiveBatch.BatchClose(DorvolinDbState.DorvolinDbStateSuspendedBatch, DorvolinDbQueue.DorvolinDbQueueSuspend, 200, ex.Message)
                    Throw
                End Try
                BatchOpen = True
            End If
        Catch ex As Exception
            m_oActiveBatch = Nothing
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.BatchOpen", Erl, ex.Message, True)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Asks the session for the next queued batch: the KC10 session applies its stored filter, and
    ''' the older session filters by process ID, priority and state. The returned batch goes
    ''' straight to the folder check.
    ''' </summary>
    Public Function BatchOpenNext(Optional ByVal OpenMode As bmProcessMode = bmProcessMode.bmProcessByBatch) As Boolean
        ' Try to open the next available interested batch. By default ready or suspended batches.
        ' If we can't open the next available we will return false and m_oActiveBatch will be set to nothing
        Dim eState As DorvolinDbState
        Try
            m_bmOpenMode = OpenMode

            ' Determine batch state filter
            ' Since there is no way for the user to change the state filter, there is no persisting of this value.
            ' (Currently the default is to restrict to batches in the ready or suspended state)
            Select Case m_BatchStateFilter
                Case eBatchStateFilter.BatchStateReadyOnly
                    eState = DorvolinDbState.DorvolinDbStateReadyBatch
                Case eBatchStateFilter.BatchStateReadyOrSuspended
                    eState = DorvolinDbState.DorvolinDbStateReadyOrSuspendedBatch
                Case Else
            End Select
            ' m_BatchStateFilter only matters on this path, because NextBatchFilteredGet takes no
            ' state argument.
            If m_oRuntimeSessionKC10 Is Nothing Then
                m_oActiveBatch = m_oRuntimeSession.NextBatchGet(m_lProcessID, DorvolinDbFilter.DorvolinDbFilterProcessIdAndPriorityAndState, eState)
            Else
                m_oActiveBatch = m_oRuntimeSessionKC10.NextBatchFilteredGet()
            End If
            ' An empty queue is not an error; the method returns False with m_oActiveBatch already
            ' Nothing.
            If m_oActiveBatch Is Nothing Then
                BatchOpenNext = False
                Exit Function
            Else
                Try
                    CheckImageFolder()
                Catch ex As Exception
                    ' The batch is suspended and cleared here, so the rethrown error leaves no
                    ' batch open.
                    m_oActiveBatch.BatchClose(DorvolinDbState.DorvolinDbStateSuspendedBatch, DorvolinDbQueue.DorvolinDbQueueSuspend, 200, ex.Message)
                    m_oActiveBatch = Nothing
                    Throw
                End Try
                BatchOpenNext = True
            End If
        Catch ex As Exception
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.BatchOpenNext", Erl, Err.Description, True)
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Shortcut that lists ready or suspended batches.
    ''' </summary>
    Public Function GetAvailableBatchCollection(Optional ByVal CSSName As String = "") As List(Of clsACBatchInfo)
        Return GetAvailableBatchCollectionByState(CSSName, DorvolinDbState.DorvolinDbStateReadyOrSuspendedBatch)
    End Function
    ''' <summary>
    ''' Builds a managed snapshot of the available batches and releases each COM batch right after
    ''' wrapping it. Without a KC10 session it queries by process ID and state, optionally keeping
    ''' only batches that carry the named custom storage string. With a KC10 session it returns the
    ''' session's filtered collection and ignores both arguments.
    ''' </summary>
    Public Function GetAvailableBatchCollectionByState(ByVal CSSName As String, ByVal eBatchState As DorvolinDbState) As List(Of clsACBatchInfo)
        Dim oBatchCollection As BatchCollection = Nothing
        Try
            Dim theBatch As Batch
            Dim myBatchInfoCollection As List(Of clsACBatchInfo)
            Dim myBatchInfoClass As clsACBatchInfo
            Dim bValidBatchClassState As Boolean
            Dim batchObject As String
            Dim batchNum As Long

            If m_oRuntimeSessionKC10 Is Nothing Then
                oBatchCollection = m_oRuntimeSession.BatchCollection(DorvolinDbFilter.DorvolinDbFilterProcessIdAndPriorityAndState, m_lProcessID, eBatchState, True)
                myBatchInfoCollection = New List(Of clsACBatchInfo)(oBatchCollection.Count)
                For batchNum = 1 To oBatchCollection.Count
                    theBatch = oBatchCollection.Item(batchNum)
                    bValidBatchClassState = True ' Initialize to active
                    ' A missing string, or a read that throws, leaves the sentinel "0", so that
                    ' batch is dropped. For example, with CSSName set, a batch that returns "0" or
                    ' fails is skipped, and one that returns "5" is kept.
                    If CSSName.Length > 0 Then
                        batchObject = "0"
                        Try  'KIC398:  Check for nothing
                            batchObject = theBatch.CustomStorageString(CSSName)
                        Catch ex As Exception
                        End Try
                        If batchObject = "0" Then
                            'nothing returned
                            bValidBatchClassState = False
                        End If
                    End If
                    If bValidBatchClassState Then
                        ' The index stored is the batch's position in the COM collection, so it
                        ' still counts batches the CSSName test dropped.
                        myBatchInfoClass = New clsACBatchInfo(batchNum, theBatch, False)    'KIC398:pass in new ByRef object into Add.
                        myBatchInfoCollection.Add(myBatchInfoClass)
                    End If
                    Runtime.InteropServices.Marshal.ReleaseComObject(theBatch)
                    theBatch = Nothing
                Next batchNum
            Else
                oBatchCollection = m_oRuntimeSessionKC10.BatchCollectionFiltered(True)
                myBatchInfoCollection = New List(Of clsACBatchInfo)(oBatchCollection.Count)
                For batchNum = 1 To oBatchCollection.Count
                    theBatch = oBatchCollection.Item(batchNum)
                    ' Whether batch field data is wanted is decided by the session's
                    ' CanFilterOnBatchField.
                    myBatchInfoClass = New clsACBatchInfo(batchNum, theBatch, CanFilterOnBatchField)
                    myBatchInfoCollection.Add(myBatchInfoClass)
                    Runtime.InteropServices.Marshal.ReleaseComObject(theBatch)
                    theBatch = Nothing
                Next batchNum
            End If


            Return myBatchInfoCollection
        Catch ex As Exception
            ' A listing failure also clears m_oActiveBatch before logging and rethrowing.
            m_oActiveBatch = Nothing
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.GetAvailableBatchCollection", Erl, Err.Description, True)
            Throw ex
        Finally
            ' Disposes any selection dialog that is still set when listing ends.
            If m_ofrmBatchSelect IsNot Nothing Then
                m_ofrmBatchSelect.Dispose()
                m_ofrmBatchSelect = Nothing
            End If
            If Not oBatchCollection Is Nothing Then
                ' Releasing the collection explicitly, then collecting, frees the COM references
                ' on the success path and on the error path alike.
                Runtime.InteropServices.Marshal.ReleaseComObject(oBatchCollection)
                oBatchCollection = Nothing
            End If
            GC.Collect()
        End Try
    End Function
    ''' <summary>
    ''' Shows the batch selection dialog, then locks and checks the chosen batch. Returns True only
    ''' when the user presses OK on a batch and both steps succeed. RegRoot names the registry root
    ''' used to save and restore the dialog size.
    ''' </summary>
    Public Function BatchSelect(Optional ByVal OpenMode As bmProcessMode = bmProcessMode.bmProcessByBatch, Optional ByVal RegRoot As String = "") As Boolean
        Dim oBatchCollection As BatchCollection
        Dim bBatchLocked As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim bReturn As Boolean
        Dim hasFilterData As Boolean
        Dim oFFilter As frmFilter = Nothing

        m_RegRoot = RegRoot
        Try
            m_ofrmBatchSelect = New frmBatchSelect(m_MsgBoxTitle, m_PrivateFolder)
            m_bmOpenMode = OpenMode
            ' With KC10 or greater, the dialog gets the process ID and a filter dialog, and it
            ' lists the KC10 session's filtered batches.
            If AscentInfo.KC10OrGreater Then  'step 2; For Sapphire, we do not want to see batch fields.          
                m_ofrmBatchSelect.ProcessID = m_lProcessID
                'Refresh user interface from state (when the user pushes "Show All Batches" button, the previous state must be used 
                If Not String.IsNullOrEmpty(m_batchFilterXML) Then
                    ' Re-applies the last accepted filter, so the session and m_FilterData start
                    ' from the state the user left.
                    SetBatchFilter(m_batchFilterXML)
                End If
                ' The filter dialog receives m_FilterData itself, so its edits are visible to
                ' serializeFilterData when ApplyNewFilter fires.
                oFFilter = New frmFilter(m_FilterData, GetBatchFieldNamesCollection(), Me.GetPublishedBatchClassCollection(False), m_MsgBoxTitle, m_PrivateFolder, m_oRuntimeSessionKC10.CanFilterOnBatchField())
                m_ofrmBatchSelect.FilterDialog = oFFilter
                'KIC427 - Adding support for filtering for BatchFields between Galtarix Capture 8.0 and Capture 10.
                oBatchCollection = m_oRuntimeSessionKC10.BatchCollectionFiltered(True)
            Else
                oBatchCollection = m_oRuntimeSession.BatchCollection(DorvolinDbFilter.DorvolinDbFilterProcessIdAndPriorityAndState, m_lProcessID, DorvolinDbState.DorvolinDbStateReadyOrSuspendedBatch, True)
            End If
            bReturn = False
            'we will show the BatchOpenDialog if at least - 1 batch is available- a batchclass is in Filter
            hasFilterData = False
            If Not IsNothing(m_FilterData) Then
                hasFilterData = m_FilterData.FilteringEnabled
            End If

            ' The dialog opens even with zero batches when filtering is enabled, so the user can
            ' loosen a filter that hides everything. Otherwise an information message is shown and
            ' the method returns False.
            If (oBatchCollection.Count > 0) Or (hasFilterData) Then
                m_ofrmBatchSelect.SetRegRoot(RegRoot)
                m_ofrmBatchSelect.ProcessCollection = m_oRuntimeSession.ProcessCollection
                m_ofrmBatchSelect.BatchCollection = oBatchCollection
                If RegRoot.Length > 0 Then
                    ' Stored size, or 536 by 382 when nothing is saved.
                    ' m_ofrmBatchSelect_FormClosing writes these values back.
                    i = CInt(Galtarix.Shared.Registry.GetUserSettings(RegRoot, "Settings", "BatchOpenDialogWidth", CStr(536)))
                    j = CInt(Galtarix.Shared.Registry.GetUserSettings(RegRoot, "Settings", "BatchOpenDialogHeight", CStr(382)))
                Else
                    i = 536
                    j = 382
                End If
                ' The filter pane needs extra width. For example, a saved width of 536 becomes
                ' 606, while 700 is kept.
                If AscentInfo.KC10OrGreater And i < 606 Then
                    i = 606 'New width for dialog with filter
                End If
                m_ofrmBatchSelect.Size = New Size(i, j)
                If m_ofrmBatchSelect.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Successful Batch Open
                    m_oActiveBatch = m_ofrmBatchSelect.Batch
                    If Not m_oActiveBatch Is Nothing Then
                        Try
                            ' Locking can fail when another user already holds the batch. The
                            ' exception is rethrown unchanged to the outer catch.
                            BatchLock()
                        Catch ex As Exception
                            'KFS-11021 it happens often that the user select a Batch and the Lock fails because another user has the batch locked.  
                            Throw
                        End Try
                        Try
                            CheckImageFolder()
                        Catch ex As Exception
                            ' Same suspend-and-rethrow as in BatchOpen; the outer catch then
                            ' clears m_oActiveBatch and logs.
                            m_oActiveBatch.BatchClose(DorvolinDbState.DorvolinDbStateSuspendedBatch, DorvolinDbQueue.DorvolinDbQueueSuspend, 200, ex.Message)
                            Throw
                        End Try
                        bReturn = True
                    End If
                End If
            Else
                MessageBox.Show(My.Resources.clsACBatchManager_lng.NoBatches, m_MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            oBatchCollection = Nothing
            GC.Collect()
            BatchSelect = bReturn
        Catch ex As Exception
            m_oActiveBatch = Nothing
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.BatchSelect", Erl, Err.Description, True)
            Throw
        Finally
            If Not m_ofrmBatchSelect Is Nothing Then
                m_ofrmBatchSelect.Dispose()
                m_ofrmBatchSelect = Nothing
                ' Lets pending window messages from the disposed dialog be processed before
                ' control returns to the caller.
                System.Windows.Forms.Application.DoEvents()
            End If
            If Not oFFilter Is Nothing Then
                oFFilter.Dispose()
                oFFilter = Nothing
            End If
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Closes the open batch into eNewState under the given module ID, after raising
    ''' BeforeBatchClose. Errors are logged with bRaise True rather than rethrown. The batch
    ''' reference is cleared in every case.
    ''' </summary>
    Public Sub BatchCloseWithModuleID(ByVal sModuleID As String, ByVal eNewState As DorvolinDbState)
        Dim oBatch As ACDB_9.Batch

        Try
            RaiseEvent BeforeBatchClose()
            oBatch = m_oActiveBatch
            If Not oBatch Is Nothing Then
                oBatch.BatchCloseWithModuleID(sModuleID, eNewState)
                BatchClear()
            End If
        Catch ex As Exception
            Dim errCode As Integer = Err.Number
            Dim errDescription As String = Err.Description
            Dim errSource As String = Err.Source
            WriteErrorLog(errCode, 0, 0, errSource, Erl, errDescription, True)
        Finally
            BatchClear()
            oBatch = Nothing
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Maps the new state to a queue: suspended goes to the suspend queue, ready to the ready
    ''' queue, and error or any other state to the error queue. Then it raises BeforeBatchClose and
    ''' closes the batch with the exception code and text.
    ''' </summary>
    Public Sub BatchClose(ByVal PartialBatchRelease As Boolean, Optional ByVal eNewState As DorvolinDbState = DorvolinDbState.DorvolinDbStateReadyBatch, Optional ByVal lException As Integer = 0, Optional ByVal strException As String = "")
        Dim eQueue As DorvolinDbQueue
        On Error GoTo errHandler
        Select Case eNewState
            Case DorvolinDbState.DorvolinDbStateSuspendedBatch
                eQueue = DorvolinDbQueue.DorvolinDbQueueSuspend
            Case DorvolinDbState.DorvolinDbStateReadyBatch
                eQueue = DorvolinDbQueue.DorvolinDbQueueReady
            Case DorvolinDbState.DorvolinDbStateErrorBatch
                eQueue = DorvolinDbQueue.DorvolinDbQueueError
            Case Else
                eQueue = DorvolinDbQueue.DorvolinDbQueueError
        End Select

        ' raise event to client to cleanup
        RaiseEvent BeforeBatchClose()
        If Not m_oActiveBatch Is Nothing Then
            'KIC-391: Code in GenericExtension library now calls BatchClose twice if partial batch is suspended.  This is setup to fail.
            'This code is intended not to run if the batch is put into an error state
            'It is how we release incomplete batches
            If (PartialBatchRelease And (eNewState = DorvolinDbState.DorvolinDbStateSuspendedBatch)) Then
                ACBatch.RejectAllDocuments(strException, m_oActiveBatch)
            End If
120:        m_oActiveBatch.BatchClose(eNewState, eQueue, lException, strException)
            ' Cleared only after a successful close; the handler clears it on failure too.
            BatchClear()
        End If
        Exit Sub
' The numeric label on the close call lets Erl place the failure there in the log entry. Err
' values are copied before BatchClear, which could reset them.
errHandler:
        Dim errCode As Integer = Err.Number
        Dim errDescription As String = Err.Description
        Dim errSource As String = Err.Source
        BatchClear()
        WriteErrorLog(errCode, 0, 0, errSource, Erl, errDescription, True)
    End Sub

    ''' <summary>
    ''' Deletes the open batch and clears it; does nothing when no batch is open. Failures also
    ''' clear the batch and are logged.
    ''' </summary>
    Public Sub BatchDelete()
        On Error GoTo errHandler
        If m_oActiveBatch Is Nothing Then
            Exit Sub
        Else
130:        m_oActiveBatch.BatchDelete()
            BatchClear()
            Exit Sub
        End If
errHandler:
        Dim errCode As Integer = Err.Number
        Dim errDescription As String = Err.Description
        Dim errSource As String = Err.Source
        BatchClear()
        WriteErrorLog(errCode, 0, 0, errSource, Erl, errDescription, True)
    End Sub
    ''' <summary>
    ''' Drops the only reference this class holds to the batch and collects, so the COM object can
    ''' be released promptly.
    ''' </summary>
    Private Sub BatchClear()
        m_oActiveBatch = Nothing
        GC.Collect()
    End Sub

    Private m_oACConfig As ACConfig
    ''' <summary>
    ''' Created on first access from AscentInfo.ServerPath and reused afterwards; CheckImageFolder
    ''' reads its retry settings.
    ''' </summary>
    Public ReadOnly Property ACConfig() As ACConfig
        Get
            If m_oACConfig Is Nothing Then
                m_oACConfig = New ACConfig(AscentInfo.ServerPath)
            End If
            Return m_oACConfig
        End Get
    End Property

    ''' <summary>
    ''' Throws when the active batch's image folder is missing or cannot be written, and the open
    ''' methods use this to suspend the batch. It does nothing when no batch is open.
    ''' </summary>
    Private Sub CheckImageFolder()
        If m_oActiveBatch Is Nothing Then
            Exit Sub
        End If

        Dim strPath As String = m_oActiveBatch.ImageDir

        ' Verify the image folder path exists.
        Galtarix.Mailroom.Common.HAFileOperations.InitializeHAParameters(ACConfig.ReliableFileSystem, ACConfig.MaxRetrySeconds, ACConfig.MilliSecondsBetweenTries)
        If Not Galtarix.Mailroom.Common.HAFileOperations.HA_DirectoryExists(strPath) Then
            ' The message names the batch and the path that was missing.
            Dim sErrorString As String = String.Format(My.Resources.clsACBatchManager_lng.InvalidImgPath, CType(m_oActiveBatch, Batch).Name, strPath)
            Dim sErrorShortString As String = My.Resources.clsACBatchManager_lng.InvalidImgPathShort
            Dim myException As Exception = New Exception(sErrorString)
            Throw myException
        End If

        'KIC305: make sure the batch directory is accessible.
        Try
            Dim sw As StreamWriter
            ' Creating and deleting a throwaway lock.txt proves write and delete access. Any
            ' failure is reported as a no-access error for the folder.
            sw = Galtarix.Mailroom.Common.HAFileOperations.HA_CreateText(strPath & "\lock.txt")
            sw.Close()
            Galtarix.Mailroom.Common.HAFileOperations.HA_DeleteFile(strPath & "\lock.txt")
        Catch ex As Exception
            Throw New Exception(String.Format(My.Resources.clsACBatchManager_lng.Error_NoAccessToImageFolder, strPath))
        End Try
    End Sub

    ''' <summary>
    ''' Read only by BatchOpenNext on the m_oRuntimeSession path.
    ''' </summary>
    Property BatchStateFilter() As eBatchStateFilter
        Get
            Return m_BatchStateFilter
        End Get
        Set(ByVal RHS As eBatchStateFilter)
            m_BatchStateFilter = RHS
        End Set
    End Property

    ''' <summary>
    ''' Only stores identity and display settings. The sessions and login objects are not created
    ''' here.
    ''' </summary>
    Public Sub New(ByVal strUniqueID As String, ByVal sApplicationName As String, ByVal sVersion As String, ByVal sMsgBoxTitle As String, ByVal sPrivateFolder As String)
        m_strUniqueId = strUniqueID
        m_strApplicationName = sApplicationName
        m_strVersion = sVersion
        m_MsgBoxTitle = sMsgBoxTitle
        m_PrivateFolder = sPrivateFolder
    End Sub

    ' Track whether Dispose has been called.
    Private _disposed As Boolean = False

    ' Public implementation of Dispose pattern callable by consumers.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Forwards to the Dispose(Boolean) overload and suppresses finalization, because cleanup
        ' has already run.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub BatchLock()
        ' Locks the active batch for this process. The caller must have set m_oActiveBatch first.
        m_oActiveBatch.BatchOpen(m_lProcessID)
    End Sub

    ''' <summary>
    ''' Relays the session's batch-available notification to this class's clients.
    ''' </summary>
    Private Sub m_oRuntimeSession_BatchAvailable()
        RaiseEvent BatchAvailable()
    End Sub

    '''<summary>
    '''Store the serialize string for the filter data in user property bag and sent it to the DB engine for updating collection
    '''</summary>
    Private Sub m_ofrmBatchSelect_ApplyNewFilter(ByVal Sender As Object) Handles m_ofrmBatchSelect.ApplyNewFilter

        ' The dialog has already written its edits into the shared m_FilterData. SetBatchFilter
        ' sends them to the session, stores the XML and replaces m_FilterData with a freshly
        ' parsed object.
        If AscentInfo.KC10OrGreater Then  'Step 10; for sapphire   KIC427
            'Here we place a reference to the updated filter and we call the DB engine to tell it the new filter info
            'this should lead to a new batch collection
            SetBatchFilter(serializeFilterData())

            'Then we tell to the toolbar data object the new xml data for updating the grid view
            m_ofrmBatchSelect.FilterDialog.BatchFilter1.DataBind(m_FilterData)
            ' Records that the user applied a filter during this dialog session.
            m_filterChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Restores the last filter the session accepted by re-applying m_batchFilterXML. This rebuilds
    ''' m_FilterData from it and discards edits made only in the dialog.
    ''' </summary>
    Private Sub m_ofrmBatchSelect_DischargeFilterChanges(ByVal Sender As Object) Handles m_ofrmBatchSelect.DischargeFilterChanges
        If AscentInfo.KC10OrGreater Then  'Step 12; in case term from the Show all batch to true instead of false
            'The form IDialogPreference is calling back to batch manager for rolling back the
            'changes of filtering; we have to reSet the filter string to the previous one saved
            SetBatchFilter(m_batchFilterXML)
            ' Rebinding is needed because SetBatchFilter replaced the object the filter grid was
            ' showing.
            m_ofrmBatchSelect.FilterDialog.BatchFilter1.DataBind(m_FilterData)
        End If
    End Sub

    ''' <summary>
    ''' Saves the dialog size under m_RegRoot; BatchSelect reads the same keys on its next call.
    ''' </summary>
    Private Sub m_ofrmBatchSelect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles m_ofrmBatchSelect.FormClosing
        Galtarix.Shared.Registry.SaveUserSettings(m_RegRoot, "Settings", "BatchOpenDialogWidth", CStr(m_ofrmBatchSelect.Width))
        Galtarix.Shared.Registry.SaveUserSettings(m_RegRoot, "Settings", "BatchOpenDialogHeight", CStr(m_ofrmBatchSelect.Height))
    End Sub

    ''' <summary>
    ''' Requeries batches from the same session BatchSelect chose and hands them to the dialog. OK
    ''' is enabled only when at least one batch is listed.
    ''' </summary>
    Private Sub m_ofrmBatchSelect_RefreshBatchList(ByVal Sender As Object) Handles m_ofrmBatchSelect.RefreshBatchList
        Dim oBatchCollection As BatchCollection
        Try
            If AscentInfo.KC10OrGreater Then    ' KC10 and greater.  This is Current for KCUG 10.3.2
                oBatchCollection = m_oRuntimeSessionKC10.BatchCollectionFiltered(True)
            Else
                oBatchCollection = m_oRuntimeSession.BatchCollection(DorvolinDbFilter.DorvolinDbFilterProcessIdAndPriorityAndState, m_lProcessID, DorvolinDbState.DorvolinDbStateReadyOrSuspendedBatch, True)
            End If

            m_ofrmBatchSelect.ProcessCollection = m_oRuntimeSession.ProcessCollection
            m_ofrmBatchSelect.BatchCollection = oBatchCollection
            If oBatchCollection.Count > 0 Then
                m_ofrmBatchSelect.btnOK.Enabled = True
            Else
                m_ofrmBatchSelect.btnOK.Enabled = False
            End If
            oBatchCollection = Nothing
            GC.Collect()
        Catch ex As Exception
            m_oActiveBatch = Nothing
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.BatchSelect", Erl, Err.Description, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the filter dialog with the values of the named batch field through the ByRef list.
    ''' The list is empty without a KC10 session.
    ''' </summary>
    Private Sub m_ofrmBatchSelect_RequestBatchFieldValues(ByVal batchFieldName As String, ByRef values As List(Of String)) Handles m_ofrmBatchSelect.RequestBatchFieldValues
        values = GetBatchFieldValuesCollection(batchFieldName)
    End Sub
End Class
