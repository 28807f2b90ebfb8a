' Wraps a capture runtime session for one module: it logs in, holds at most one active batch, and
' applies a batch filter that is kept between runs as an XML file. LoginToRuntimeSession must run
' first, because it sets _login, _runtimeSession and _processId, which most other members use
' without a null check. A batch becomes active through BatchOpenById, BatchOpen, BatchOpenNext or
' BatchSelect, and each of these checks that the batch's image folder exists and is writable,
' closing the batch to the error queue if it is not. BatchClose and BatchCloseWithModuleId raise
' BeforeBatchClose and then close the batch; they and BatchDelete then clear the active batch.
' Dispose logs out and writes the current filter back to disk, and the host receives session
' notifications and the batch-selection dialog request only through events.
Imports Galtarix.Capture.SDK.CustomModule
Imports System.IO
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Capture.Backend.Interfaces
Imports Galtarix.Capture.Backend
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Capture.BatchData.Interfaces
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization

Public Class ACBatchManager
    Implements IBatchManager

#Region "Fields"

    Private Const THIS_FILE As String = "BatchManager"

    ''' <summary>
    ''' Raised before the active batch is closed, even when no batch is active, so handlers see the
    ''' state the batch is about to receive.
    ''' </summary>
    Public Event BeforeBatchClose(newBatchState As DorvolinDbState) Implements IBatchManager.BeforeBatchClose
    Public Event BatchAvailable() Implements IBatchManager.BatchAvailable
    Public Event Log(msg As String, funcName As String, loglevel As LogLevels) Implements IBatchManager.Log
    ''' <summary>
    ''' The handler shows the selection dialog and writes the chosen key back through
    ''' selectedBatchKey; because batchCollectionInfo is also ByRef, the handler may replace the
    ''' collection that the key is then looked up in.
    ''' </summary>
    Public Event ShowSelectBatchWindow(ByRef batchCollectionInfo As BatchCollectionInfo, filterData As BatchFilteringData,
                                            batchFields As System.Collections.Generic.List(Of String),
                                            batchClasses As System.Collections.Generic.List(Of String),
                                            currentModuleGUID As String, ByRef selectedBatchKey As String) _
        Implements IBatchManager.ShowSelectBatchWindow

    ''' <summary>
    ''' Created once by the first successful LoginToRuntimeSession and reused afterwards;
    ''' WriteErrorLog depends on it, so error logging before login has no target.
    ''' </summary>
    Private _login As clsLogin
    Private _runtimeSession As IRuntimeSession
    Private _activeBatch As IBatch

    ''' <summary>
    ''' Holds the moduleId given to the constructor; it names the filter file, is passed to
    ''' ValidateUser and is sent to the selection dialog as the current module.
    ''' </summary>
    Private ReadOnly _trUniqueId As String
    Private ReadOnly _trApplicationName As String
    Private ReadOnly _trVersion As String
    ''' <summary>
    ''' Process id returned by the login; BatchLock opens batches under it and BatchOpenById only
    ''' searches batches belonging to it.
    ''' </summary>
    Private _processId As Integer
    ''' <summary>
    ''' Copied into clsLogin only when the login object is first created, so ByPassBoost must be set
    ''' before the first LoginToRuntimeSession call.
    ''' </summary>
    Private _noBoost As Boolean = False
    Private ReadOnly _supportsReporting As Boolean = False
    ''' <summary>
    ''' Raw filter XML including disabled criteria; only the copy sent to the session has those
    ''' criteria stripped.
    ''' </summary>
    Private _batchFilterXml As String = String.Empty
    ''' <summary>
    ''' Deserialized view of the last filter the session accepted; BatchSelect and SaveFilterXml
    ''' both treat Nothing as no filter.
    ''' </summary>
    Private _filterData As BatchFilteringData
    Private _disposed As Boolean = False

#End Region

#Region "Properties"

    ''' <summary>
    ''' Constant True: this manager always relays the session's BatchAvailable notification.
    ''' </summary>
    Public ReadOnly Property BatchNotificationAvailable As Boolean Implements IBatchManager.BatchNotificationAvailable
        Get
            Return True
        End Get
    End Property

    Public Property ByPassBoost As Boolean Implements IBatchManager.ByPassBoost
        Get
            Return _noBoost
        End Get
        Set(value As Boolean)
            _noBoost = value
        End Set
    End Property

    Public ReadOnly Property SupportsReporting As Boolean Implements IBatchManager.SupportsReporting
        Get
            Return _supportsReporting
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Forwards every argument to the login object, including bRaise; the other methods pass True
    ''' here, so whether their errors escape depends on clsLogin.LogError.
    ''' </summary>
    Public Sub WriteErrorLog(ByRef lErrCode1 As Integer, ByRef lErrCode2 As Integer, ByRef lErrCode3 As Integer, ByRef strSource As String, ByRef lLineNum As Integer, ByRef strDesc As String, Optional ByRef bRaise As Boolean = False) Implements IBatchManager.WriteErrorLog
        _login.LogError(lErrCode1, lErrCode2, lErrCode3, strSource, lLineNum, strDesc, bRaise)
    End Sub

    ''' <summary>
    ''' Order matters: the saved filter is loaded first, the login object is created, the local path
    ''' is write-tested, the user is validated, and only then is the session read and the filter
    ''' applied.
    ''' </summary>
    Public Sub LoginToRuntimeSession(showDialog As Boolean, userName As String, password As String, Optional shareCredentials As Boolean = True) Implements IBatchManager.LoginToRuntimeSession
        ' The saved filter is read only when credentials are shared; with shareCredentials False,
        ' _batchFilterXml keeps its previous value.
        If shareCredentials Then
            _batchFilterXml = GetFilterXml()
            ' Without a dialog, the configuration decides whether credentials are shared and
            ' replaces the caller's value.
            If ( Not showDialog) Then
                shareCredentials = Galtarix.Capture.Backend.CaptureBackend.Default.Configuration.ShareCredentialsForServices
                Galtarix.Mailroom.Logger.ApplicationLogger.LogDebug(
                THIS_FILE, "LoginToRuntimeSession", "shareCredentials: " + shareCredentials.ToString())
            End If
        End If

        ApplicationLogger.LogDebug(THIS_FILE, "LoginToRuntimeSession", String.Format("Set Windows User Name: {0}", Environment.UserName))
        CaptureBackend.Default.Session.WindowsUserName = Environment.UserName
        ' The login object is created once; later calls skip Login and only validate the user
        ' again.
        If _login Is Nothing Then
            _login = New clsLogin
            _login.NoBoost = _noBoost
            _login.ShareCredentials = shareCredentials
            ApplicationLogger.LogDebug(THIS_FILE, "LoginToRuntimeSession", "Login to the module", MethodStartEnd.Start)
            _login.Login()
            ApplicationLogger.LogDebug(THIS_FILE, "LoginToRuntimeSession", "Login to the module", MethodStartEnd.End)
        End If

        ' Write test on the local capture path: a file named after this process id is created and
        ' deleted, for example test_4312.txt for process 4312, so parallel processes do not
        ' collide.
        Try
            Dim testFilename = "test_" & Process.GetCurrentProcess().Id.ToString() & ".txt"
            File.CreateText(Path.Combine(CaptureBackend.Default.CaptureInfo.LocalPath, testFilename)).Close()
            File.Delete(CaptureBackend.Default.CaptureInfo.LocalPath & "\" & testFilename)
        Catch ex As Exception
            WriteErrorLog(0, 0, 0, "LoginToRuntimeSession", 100, ex.Message)
            ' Dropping the login object means the next call creates and logs in a fresh one
            ' instead of reusing one that cannot use the local path.
            _login = Nothing
            Dim msg = String.Format(My.Resources.clsACBatchManager_lng.Error_NoAccessToAscentLocalPath, CaptureBackend.Default.CaptureInfo.LocalPath, Environment.UserDomainName & "\" & Environment.UserName)
            ApplicationLogger.LogError(THIS_FILE, "LoginToRuntimeSession", String.Format("Error: {0}", msg))
            Throw New Exception(msg)
        End Try

        _login.ApplicationName = _trApplicationName
        _login.Version = _trVersion

        ApplicationLogger.LogDebug(THIS_FILE, "LoginToRuntimeSession", "Validate User")
        _login.ValidateUser(_trUniqueId, showDialog, userName, password)

        ' The old session's handler is removed before the reference is replaced, and the handler
        ' is added again at the end, so repeated logins leave exactly one subscription.
        If _runtimeSession IsNot Nothing Then
            RemoveHandler _runtimeSession.BatchAvailable, AddressOf _RuntimeSession_BatchAvailable
        End If
        _runtimeSession = _login.RuntimeSession

        RaiseEvent Log(My.Resources.clsACBatchManager_lng.Info_BatchNotificationActive, "LoginToRuntimeSession", LogLevels.Info)

        ' Copies the session's user and station identity into the backend's shared session so
        ' other components can read it.
        CaptureBackend.Default.Session.UserId = _runtimeSession.UserID
        CaptureBackend.Default.Session.UserName = _runtimeSession.UserName
        CaptureBackend.Default.Session.StationId = _runtimeSession.StationID

        _processId = _login.ProcessID

        ' GetFilterXml returns an empty FilterCriteriaList when no file exists, so the string is
        ' normally non-empty and deserialization still runs.
        If Not String.IsNullOrEmpty(_batchFilterXml) Then
            ApplicationLogger.LogDebug(THIS_FILE, "LoginToRuntimeSession", "Deserialize filtering data")
            _filterData =  DeserializeFilteringData( _batchFilterXml)

            ' A filter saved with filtering switched off is kept in _filterData for the dialog but
            ' not sent to the session.
            If _filterData.FilteringEnabled Then
                SetBatchFilter(_batchFilterXml)
            End If
        End If

        AddHandler _runtimeSession.BatchAvailable, AddressOf _RuntimeSession_BatchAvailable
    End Sub

    ''' <summary>
    ''' Returns the names of the published batch classes for the selection dialog, in the session
    ''' collection's order.
    ''' </summary>
    Public Function GetPublishedBatchClassCollection() As List(Of String) Implements IBatchManager.GetPublishedBatchClassCollection
        ApplicationLogger.LogDebug(THIS_FILE, "GetPublishedBatchClassCollection", "Get published BatchClass collection", MethodStartEnd.Start)
        ApplicationLogger.LogInformation(THIS_FILE, "GetPublishedBatchClassCollection", "Published Batch Classes.", MethodStartEnd.Start)
        Dim pbCollection As IPublishedBatchClassCollection = _runtimeSession.PublishedBatchClassCollection(True)
        ApplicationLogger.LogInformation(THIS_FILE, "GetPublishedBatchClassCollection", String.Format("Published Batch Classes. Count: {0}", pbCollection.Count.ToString()), MethodStartEnd.End)
        Dim publishedBatchClasses As New List(Of String)()
        ' The session collections are indexed from 1 to Count, so an empty collection skips the
        ' loop and yields an empty list.
        For i As Integer = 1 To pbCollection.Count
            Dim pbClass As IPublishedBatchClass = pbCollection.Item(i)
            publishedBatchClasses.Add(pbClass.Name)
        Next
        ApplicationLogger.LogDebug(THIS_FILE, "GetPublishedBatchClassCollection", "Get published BatchClass collection", MethodStartEnd.End)
        Return publishedBatchClasses
    End Function

    ''' <summary>
    ''' Returns every batch field name the session reports, used to fill the filter choices in the
    ''' selection dialog.
    ''' </summary>
    Public Function GetBatchFieldNamesCollection() As List(Of String) Implements IBatchManager.GetBatchFieldNamesCollection
        ApplicationLogger.LogDebug(THIS_FILE, "GetBatchFieldNamesCollection", "Getting Batch field name collection", MethodStartEnd.Start)
        ApplicationLogger.LogInformation(THIS_FILE, "GetBatchFieldNamesCollection", "Batch field collection", MethodStartEnd.Start)
        Dim batchFieldNamesCollection As IBatchFieldNamesCollection = _runtimeSession.BatchFieldNamesCollection(True)
        ApplicationLogger.LogInformation(THIS_FILE, "GetBatchFieldNamesCollection", String.Format("Batch field collection Count: {0}", batchFieldNamesCollection.Count), MethodStartEnd.End)
        Dim batchFields As New List(Of String)()
        For i As Integer = 1 To batchFieldNamesCollection.Count
            Dim name As String = batchFieldNamesCollection.Item(i)
            batchFields.Add(name)
        Next

        ApplicationLogger.LogDebug(THIS_FILE, "GetBatchFieldNamesCollection", "Getting Batch field name collection", MethodStartEnd.End)
        Return batchFields
    End Function

    ''' <summary>
    ''' Returns the values the session lists for one batch field, copied into a list in the
    ''' session's order.
    ''' </summary>
    Public Function GetBatchFieldValuesCollection(batchFieldName As String) As List(Of String) Implements IBatchManager.GetBatchFieldValuesCollection
        ApplicationLogger.LogDebug(THIS_FILE, "GetBatchFieldValuesCollection", $"BatchFieldName: {batchFieldName}", MethodStartEnd.Start)

        ApplicationLogger.LogInformation(THIS_FILE, "GetBatchFieldValuesCollection", "Batch field values", MethodStartEnd.Start)
        Dim batchFieldValueCollection As IBatchFieldValuesCollection = _runtimeSession.BatchFieldValuesCollection(batchFieldName)

        ApplicationLogger.LogInformation(THIS_FILE, "GetBatchFieldValuesCollection", $"Batch field value Count: {batchFieldValueCollection.Count}", MethodStartEnd.End)
        Dim batchFieldValues As New List(Of String)()
        For i As Integer = 1 To batchFieldValueCollection.Count
            Dim value As String = batchFieldValueCollection.Item(i)
            batchFieldValues.Add(value)
        Next

        ApplicationLogger.LogDebug(THIS_FILE, "GetBatchFieldValuesCollection", $"BatchFieldName: {batchFieldName}", MethodStartEnd.End)
        Return batchFieldValues
    End Function

    ''' <summary>
    ''' The unstripped XML is stored before the session call, so it is kept even if the session
    ''' rejects the filter; _filterData changes only when SetBatchFilter returns True.
    ''' </summary>
    Public Sub SetBatchFilter(filterXml As String) Implements IBatchManager.SetBatchFilter
        ApplicationLogger.LogDebug(THIS_FILE, "SetBatchFilter", $"FilterStringXML: {filterXml}")
        _batchFilterXml = filterXml
        If _runtimeSession.SetBatchFilter(CleanUpFilterXml(filterXml)) Then
            _filterData = DeserializeFilteringData(filterXml)
        End If
    End Sub

    ''' <summary>
    ''' Serializes the filter object to XML and sends it through the string overload, so both
    ''' overloads share the same storing and cleanup.
    ''' </summary>
    Public Sub SetBatchFilter(filterData As BatchFilteringData) Implements IBatchManager.SetBatchFilter
        Dim x As New XmlSerializer(filterData.GetType())

        Using writer As New StringWriter
            x.Serialize(writer, filterData)
            Dim stBatchFilterResultXml = writer.ToString()
            SetBatchFilter(stBatchFilterResultXml)
        End Using

    End Sub

    ''' <summary>
    ''' Removes every FilterCriteria whose Enabled element is 'false' under the FilterCriteriaList
    ''' root; for three criteria with one disabled, the session receives two.
    ''' </summary>
    Private Function CleanUpFilterXml(allFilterXml As String) As String
        Dim doc As New XmlDocument
        doc.LoadXml(allFilterXml)
        Dim list = doc.SelectNodes("/FilterCriteriaList/FilterCriteria[Enabled='false']")
        Dim parent = doc.SelectSingleNode("/FilterCriteriaList")
        ' The matches are copied into a list first so that removing nodes does not disturb the
        ' node list being looped over.
        For Each node As XmlNode In list.Cast(Of XmlNode)().ToList()
            parent.RemoveChild(node)
        Next
        Return doc.OuterXml
    End Function

    ''' <summary>
    ''' Parses XML into BatchFilteringData; malformed XML or a mismatched root throws to the caller.
    ''' </summary>
    Private Function DeserializeFilteringData(filterXml As String) As BatchFilteringData
        Dim serializer As New XmlSerializer(GetType(BatchFilteringData))
        Dim rd As XmlReader = XmlReader.Create(New StringReader(filterXml))
        Return CType(serializer.Deserialize(rd), BatchFilteringData)
    End Function

    ''' <summary>
    ''' One file per module id, placed in the parent of the per-user application data folder rather
    ''' than in that folder itself.
    ''' </summary>
    Private Function GetFilterXmlPath() As String
        Return System.IO.Path.Combine(IO.Directory.GetParent(Application.UserAppDataPath).FullName, "_BatchFilter" & _trUniqueId & ".xml")
    End Function

    ''' <summary>
    ''' Starts from an empty FilterCriteriaList so that a missing or unreadable file yields a valid
    ''' filter with no criteria instead of an error.
    ''' </summary>
    Private Function GetFilterXml() As String
        Dim batchFilterXml As String = "<?xml version=""1.0""?><FilterCriteriaList/>"
        Dim sr As IO.StreamReader = Nothing
        Try
            sr = New IO.StreamReader(GetFilterXmlPath())
            batchFilterXml = sr.ReadToEnd

        Catch ex As Exception
            'Ok, we just won't use a filter xml.
        Finally
            If Not IsNothing(sr) Then sr.Close()
        End Try
        Return batchFilterXml
    End Function

    ''' <summary>
    ''' Persists the current filter for the next login; with no filter loaded nothing is written and
    ''' any earlier file stays as it is.
    ''' </summary>
    Private Sub SaveFilterXml()
        If Not _filterData Is Nothing Then
            Dim serializer As New XmlSerializer(_filterData.GetType())
            Dim xs As System.IO.Stream = Nothing
            Try
                ' FileMode.Create overwrites the previous file; FileShare.None keeps other
                ' processes out while it is written.
                xs = New FileStream(GetFilterXmlPath(), System.IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                serializer.Serialize(xs, _filterData)
            Catch ex As Exception
                Throw
            Finally
                If Not IsNothing(xs) Then xs.Close()
            End Try

        End If
    End Sub


    ''' <summary>
    ''' Asks the live session each time, so reading it before login throws.
    ''' </summary>
    Private ReadOnly Property CanFilterOnBatchField As Boolean Implements IBatchManager.CanFilterOnBatchField
        Get
            Return _runtimeSession.CanFilterOnBatchField()
        End Get
    End Property

    Public ReadOnly Property UniqueID As String Implements IBatchManager.UniqueID
        Get
            Return _trUniqueId
        End Get
    End Property

    Public ReadOnly Property ActiveBatch() As IBatch Implements IBatchManager.ActiveBatch
        Get
            Return _activeBatch
        End Get
    End Property

    ''' <summary>
    ''' Finds a batch of this process by its external id, opens it under this process and checks its
    ''' image folder; returns False when no batch matches.
    ''' </summary>
    Public Function BatchOpenById(batchId As Integer) As Boolean Implements IBatchManager.BatchOpenById
        Try
            ApplicationLogger.LogDebug(THIS_FILE, "BatchOpen", $"BatchId: {batchId}", MethodStartEnd.Start)

            ApplicationLogger.LogInformation(THIS_FILE, "BatchOpen", "Get collection of batches in queue", MethodStartEnd.Start)
            ' Only batches tied to _processId are searched, with no state restriction.
            Dim batchCollection As IBatchCollection = _runtimeSession.BatchCollection(DorvolinDbFilter.DORVOLIN_DB_FILTER_PROCESS, _processId, DorvolinDbState.DORVOLIN_DB_BATCH_NONE, True)
            ApplicationLogger.LogInformation(THIS_FILE, "BatchOpen", $"Get collection of batches in queue, Count: {batchCollection.Count.ToString()}", MethodStartEnd.End)
            ' Cleared first so that a failed search leaves no earlier batch active.
            _activeBatch = Nothing
            For i As Integer = 1 To batchCollection.Count
                Dim batch As IBatch = batchCollection.Item(i)
                ' The first batch whose ExternalBatchID equals batchId wins; later duplicates are
                ' ignored.
                If batch.ExternalBatchID = batchId Then
                    _activeBatch = batch
                    Exit For
                End If
            Next

            If _activeBatch Is Nothing Then
                Return False
            End If

            BatchLock()
            Try
                CheckImageFolder()
            Catch ex As Exception
                ' A batch whose image folder is unusable is closed in error state to the error
                ' queue with code 200 and the check's message, then the error goes on to the outer
                ' handler.
                _activeBatch.BatchClose(DorvolinDbState.DORVOLIN_DB_BATCH_ERROR, DorvolinDbQueue.DORVOLIN_DB_QUEUE_ERROR, 200, ex.Message)
                ApplicationLogger.LogError(THIS_FILE, "BatchOpen", $"Batch Error: {ex.Message}")
                Throw
            End Try

            Return True

        Catch ex As Exception
            ' Any failure, including a failed lock or folder check, leaves no active batch before
            ' the error is logged and rethrown.
            _activeBatch = Nothing
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.BatchOpen", Erl(), ex.Message, True)
            ApplicationLogger.LogError(THIS_FILE, "BatchOpen", $"Batch Error: {ex.Message}")
            Throw
        Finally
            ApplicationLogger.LogDebug(THIS_FILE, "BatchOpen", $"BatchId: {batchId}", MethodStartEnd.End)
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Makes the given batch active, opens it under this process and checks its image folder; a
    ''' Nothing batch returns False without touching the session.
    ''' </summary>
    Public Function BatchOpen(batch As IBatch) As Boolean Implements IBatchManager.BatchOpen
        ApplicationLogger.LogDebug(THIS_FILE, "BatchOpen", $"Batch: {batch?.Name}", MethodStartEnd.Start)

        Try
            _activeBatch = batch

            If _activeBatch Is Nothing Then
                Return False
            End If

            BatchLock()
            Try
                CheckImageFolder()
            Catch ex As Exception
                ApplicationLogger.LogError(THIS_FILE, "BatchOpen", $"Exception while checking the image folder: {ex.ToString()}")

                ApplicationLogger.LogInformation(THIS_FILE, "BatchOpen", "Close Batch", MethodStartEnd.Start)
                _activeBatch.BatchClose(DorvolinDbState.DORVOLIN_DB_BATCH_ERROR, DorvolinDbQueue.DORVOLIN_DB_QUEUE_ERROR, 200, ex.Message)
                ApplicationLogger.LogInformation(THIS_FILE, "BatchOpen", "Close Batch", MethodStartEnd.End)

                Throw
            End Try

            Return True

        Catch ex As Exception
            ' A failure leaves no active batch, so later close or delete calls do nothing.
            _activeBatch = Nothing
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.BatchOpen", Erl(), ex.Message, True)
            Throw
        Finally
            ApplicationLogger.LogDebug(THIS_FILE, "BatchOpen", $"Batch: {batch?.Name}", MethodStartEnd.End)
        End Try
    End Function

    ''' <summary>
    ''' Takes the next batch the session's filter allows; returns False when the session has none.
    ''' </summary>
    Public Function BatchOpenNext() As Boolean Implements IBatchManager.BatchOpenNext
        ApplicationLogger.LogDebug(THIS_FILE, "BatchOpenNext", "Open next batch.", MethodStartEnd.Start)

        Try
            ApplicationLogger.LogInformation(THIS_FILE, "BatchOpenNext", "Get next available batch", MethodStartEnd.Start)
            _activeBatch = _runtimeSession.NextBatchFilteredGet()
            ApplicationLogger.LogInformation(THIS_FILE, "BatchOpenNext", "Get next available batch", MethodStartEnd.End)

            If _activeBatch Is Nothing Then
                Return False
            End If

            ' No BatchLock call here; the batch is used as NextBatchFilteredGet returns it, and
            ' only the image folder is checked.
            Try
                CheckImageFolder()
            Catch ex As Exception
                ApplicationLogger.LogError(THIS_FILE, "BatchOpenNext", $"Exception while checking the image folder: {ex.ToString()}")

                ApplicationLogger.LogInformation(THIS_FILE, "BatchOpenNext", "Close Batch", MethodStartEnd.Start)
                _activeBatch.BatchClose(DorvolinDbState.DORVOLIN_DB_BATCH_ERROR, DorvolinDbQueue.DORVOLIN_DB_QUEUE_ERROR, 200, ex.Message)
                ApplicationLogger.LogInformation(THIS_FILE, "BatchOpenNext", "Close Batch", MethodStartEnd.End)

                ' Cleared inside because, unlike the other open methods, the outer handler here
                ' does not reset _activeBatch.
                _activeBatch = Nothing
                Throw
            End Try

            Return True

        Catch ex As Exception
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.BatchOpenNext", Erl(), Err.Description, True)
            ApplicationLogger.LogError(THIS_FILE, "BatchOpenNext", $"Error: {ex.Message}")
            Throw

        Finally
            ApplicationLogger.LogDebug(THIS_FILE, "BatchOpenNext", "Open next batch.", MethodStartEnd.End)
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when no batch is active; otherwise builds the info from the batch, the
    ''' filter capability and the session's process collection.
    ''' </summary>
    Public Function GetActiveBatchInfo() As clsACBatchInfo Implements IBatchManager.GetActiveBatchInfo
        If _activeBatch Is Nothing Then
            Return Nothing
        End If

        Return New clsACBatchInfo(_activeBatch, CanFilterOnBatchField, _runtimeSession.ProcessCollection)
    End Function

    ''' <summary>
    ''' Builds the dialog's collection from the batches matching the session's current filter,
    ''' together with the process collection and whether batch fields can be filtered.
    ''' </summary>
    Public Function GetAvailableBatchCollection() As BatchCollectionInfo Implements IBatchManager.GetAvailableBatchCollection
        ApplicationLogger.LogDebug(THIS_FILE, "GetAvailableBatchCollection", "Get available batch collection", MethodStartEnd.Start)

        Try
            ApplicationLogger.LogInformation(THIS_FILE, "GetAvailableBatchCollectionByState", "Get Batch Collection", MethodStartEnd.Start)
            Dim batchCollection As IBatchCollection = _runtimeSession.BatchCollectionFiltered(True)
            ApplicationLogger.LogInformation(THIS_FILE, "GetAvailableBatchCollectionByState", $"Get Batch collection. Count: {batchCollection.Count.ToString()}", MethodStartEnd.End)
            ApplicationLogger.LogDebug(THIS_FILE, "GetAvailableBatchCollection", "CanFilterOnBatchField: " & CanFilterOnBatchField.ToString())

            Return New BatchCollectionInfo(batchCollection, _runtimeSession.ProcessCollection, CanFilterOnBatchField)

        Catch ex As Exception
            ' A failure here also drops any active batch before the error is logged and rethrown.
            _activeBatch = Nothing
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.GetAvailableBatchCollection", Erl(), Err.Description, True)
            ApplicationLogger.LogError(THIS_FILE, "GetAvailableBatchCollectionByState", $"Error: {ex.Message}")
            Throw 'let AC handle this, because possible locking errors are reported.
        Finally
            ApplicationLogger.LogDebug(THIS_FILE, "GetAvailableBatchCollectionByState", "Get available batch collection", MethodStartEnd.End)
        End Try
    End Function

    ''' <summary>
    ''' Reapplies the stored filter, fetches matching batches, lets the host choose one through
    ''' ShowSelectBatchWindow, then locks the choice and checks its folder.
    ''' </summary>
    Public Function BatchSelect(msgBoxTitle As String) As Boolean Implements IBatchManager.BatchSelect
        ApplicationLogger.LogDebug(THIS_FILE, "BatchSelect", "Select batch from dialog.", MethodStartEnd.Start)

        Try
            ' Sending the stored filter again keeps the session in step with _batchFilterXml
            ' before the collection is read.
            If Not String.IsNullOrEmpty(_batchFilterXml) Then
                SetBatchFilter(_batchFilterXml)
            End If

            Dim filteringEnabled As Boolean = False
            If Not IsNothing(_filterData) Then
                filteringEnabled = _filterData.FilteringEnabled
            End If
            ApplicationLogger.LogInformation(THIS_FILE, "BatchSelect", "Filtering enabled: " + filteringEnabled.ToString())

            Dim batchCollection As BatchCollectionInfo = GetAvailableBatchCollection()

            ApplicationLogger.LogInformation(THIS_FILE, "BatchSelect", $"Get available batch collection. Count: {batchCollection.GetBatchCount()}")
            Dim returnVal = False

            ' The dialog also opens when nothing matches but filtering is on, so the user can
            ' change the filter; with 0 batches and filtering off only the message box appears and
            ' False is returned.
            If (batchCollection.GetBatchCount() > 0) Or filteringEnabled Then

                ApplicationLogger.LogDebug(THIS_FILE, "BatchSelect", "Show the batch selection dialog")
                Dim selectedBatchKey As String = String.Empty
                RaiseEvent ShowSelectBatchWindow(batchCollection, Me._filterData, GetBatchFieldNamesCollection(), GetPublishedBatchClassCollection(), _trUniqueId, selectedBatchKey)

                ' A key the handler leaves empty or that matches no batch yields Nothing, and the
                ' method returns False without locking anything.
                _activeBatch = batchCollection.GetBatch(selectedBatchKey)

                If Not IsNothing(_activeBatch) Then

                    ApplicationLogger.LogDebug(THIS_FILE, "BatchSelect", $"Active batch: {_activeBatch.Name}")

                    ' Lock failures are logged and rethrown without closing the batch, since it
                    ' was never opened under this process.
                    Try
                        BatchLock()
                    Catch ex As Exception
                        ApplicationLogger.LogError(THIS_FILE, "BatchSelect", $"Exception from BatchLock: {ex.ToString()}")
                        Throw
                    End Try

                    Try
                        CheckImageFolder()
                    Catch ex As Exception
                        ApplicationLogger.LogError(THIS_FILE, "BatchSelect", $"Exception from CheckImageFolder: {ex.ToString()}")

                        ApplicationLogger.LogInformation(THIS_FILE, "BatchSelect", "Close Batch", MethodStartEnd.Start)
                        ' Same error close as the other open methods: error state, error queue,
                        ' code 200 and the folder check's message.
                        _activeBatch.BatchClose(DorvolinDbState.DORVOLIN_DB_BATCH_ERROR, DorvolinDbQueue.DORVOLIN_DB_QUEUE_ERROR, 200, ex.Message)
                        ApplicationLogger.LogInformation(THIS_FILE, "BatchSelect", "Close Batch", MethodStartEnd.End)

                        Throw
                    End Try

                    returnVal = True
                End If
            Else
                System.Windows.Forms.MessageBox.Show(My.Resources.clsACBatchManager_lng.NoBatches, msgBoxTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If

            GC.Collect()
            Return returnVal
        Catch ex As Exception
            _activeBatch = Nothing
            WriteErrorLog(Err.Number, 0, 0, "BatchManager.BatchSelect", Erl(), Err.Description, True)
            ApplicationLogger.LogError(THIS_FILE, "BatchSelect", $"Error: {ex.Message}")
            Throw
        Finally
            ApplicationLogger.LogDebug(THIS_FILE, "BatchSelect", "Select batch from dialog.", MethodStartEnd.End)
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Closes the active batch through the given module id with the new state; BeforeBatchClose is
    ''' raised even when no batch is active.
    ''' </summary>
    Public Sub BatchCloseWithModuleId(moduleId As String, newBatchState As DorvolinDbState) Implements IBatchManager.BatchCloseWithModuleId
        ApplicationLogger.LogDebug(THIS_FILE, "BatchCloseWithModuleID", $"Closing Batch with ModuleID: {moduleId};BatchState: {newBatchState}", MethodStartEnd.Start)
        Try
            ApplicationLogger.LogDebug(THIS_FILE, "BatchCloseWithModuleID", "Raise event BeforeBatchClose, new batch state: " & newBatchState.ToString())
            RaiseEvent BeforeBatchClose(newBatchState)

            Dim batch = _activeBatch
            If (batch IsNot Nothing) Then
                ApplicationLogger.LogInformation(THIS_FILE, "BatchCloseWithModuleID", $"Closing Batch with ModuleID: {moduleId};BatchState: {newBatchState}", MethodStartEnd.Start)
                batch.BatchCloseWithModuleID(moduleId, newBatchState)
                ApplicationLogger.LogInformation(THIS_FILE, "BatchCloseWithModuleID", $"Closing Batch with ModuleID: {moduleId};BatchState: {newBatchState}", MethodStartEnd.End)
                BatchClear()
            End If
        Catch ex As Exception
            Dim errNumber = Err.Number
            Dim errDescription = Err.Description
            Dim errSource = Err.Source
            WriteErrorLog(errNumber, 0, 0, errSource, Erl(), errDescription, True)
            ApplicationLogger.LogError(THIS_FILE, "BatchSelect", $"Error: {ex.Message}")
        Finally
            ' Runs on every path, so the active batch is cleared even when the close call throws.
            BatchClear()
            ApplicationLogger.LogDebug(THIS_FILE, "BatchCloseWithModuleID", "Closing batch", MethodStartEnd.End)
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Maps the new state to a queue, raises BeforeBatchClose, optionally rejects all documents,
    ''' then closes and clears the active batch.
    ''' </summary>
    Public Sub BatchClose(partialBatchRelease As Boolean, Optional newBatchState As DorvolinDbState = DorvolinDbState.DORVOLIN_DB_BATCH_ACTIVE, Optional lException As Integer = 0, Optional strException As String = "") Implements IBatchManager.BatchClose
        ApplicationLogger.LogDebug(THIS_FILE, "BatchClose", "Closing batch", MethodStartEnd.Start)
        ' Errors jump to ErrorHandler, which clears the batch and logs instead of rethrowing
        ' itself.
        On Error GoTo ErrorHandler

        Dim newQueue As DorvolinDbQueue
        Dim errNumber As Integer
        Dim errDescription, errSource As String
        ' Error goes to the error queue, Active to the active queue, and Available and every other
        ' state to the available queue; the default call passes Active and so uses the active
        ' queue.
        Select Case newBatchState
            Case DorvolinDbState.DORVOLIN_DB_BATCH_ERROR
                newQueue = DorvolinDbQueue.DORVOLIN_DB_QUEUE_ERROR
            Case DorvolinDbState.DORVOLIN_DB_BATCH_ACTIVE
                newQueue = DorvolinDbQueue.DORVOLIN_DB_QUEUE_ACTIVE
            Case DorvolinDbState.DORVOLIN_DB_BATCH_AVAILABLE
                newQueue = DorvolinDbQueue.DORVOLIN_DB_QUEUE_AVAILABLE
            Case Else
                newQueue = DorvolinDbQueue.DORVOLIN_DB_QUEUE_AVAILABLE
        End Select

        ApplicationLogger.LogDebug(THIS_FILE, "BatchClose", "Raise event BeforeBatchClose")
        RaiseEvent BeforeBatchClose(newBatchState)

        If Not _activeBatch Is Nothing Then
            ' Documents are rejected with strException only for a partial release that ends in
            ' error state; other closes leave the documents as they are.
            If (partialBatchRelease And newBatchState = DorvolinDbState.DORVOLIN_DB_BATCH_ERROR) Then
                ACBatch.RejectAllDocuments(strException, _activeBatch)
            End If
            ApplicationLogger.LogInformation(THIS_FILE, "BatchClose", "KC Close Batch", MethodStartEnd.Start)
            _activeBatch.BatchClose(newBatchState, newQueue, lException, strException)
            ApplicationLogger.LogInformation(THIS_FILE, "BatchClose", "KC Close Batch", MethodStartEnd.End)
            BatchClear()
        End If

        ApplicationLogger.LogDebug(THIS_FILE, "BatchClose", "Closing batch", MethodStartEnd.End)
        Exit Sub

' Err values are copied first because the calls below could reset the Err object.
ErrorHandler:
        errNumber = Err.Number
        errDescription = Err.Description
        errSource = Err.Source
        BatchClear()
        WriteErrorLog(errNumber, 0, 0, errSource, Erl(), errDescription, True)
        ApplicationLogger.LogError(THIS_FILE, "BatchClose", $"Error: {errDescription}")
    End Sub

    ''' <summary>
    ''' Deletes the active batch in the session and clears it; does nothing when no batch is active.
    ''' </summary>
    Public Sub BatchDelete() Implements IBatchManager.BatchDelete
        ApplicationLogger.LogDebug(THIS_FILE, "BatchDelete", "Delete Batch", MethodStartEnd.Start)
        On Error GoTo ErrorHandler

        Dim errNumber As Integer
        Dim errDescription, errSource As String

        If (_activeBatch Is Nothing) Then
            Exit Sub
        End If

        ApplicationLogger.LogInformation(THIS_FILE, "BatchDelete", $"Delete active batch: {_activeBatch.Name}", MethodStartEnd.Start)
        _activeBatch.BatchDelete()
        ApplicationLogger.LogInformation(THIS_FILE, "BatchDelete", $"Delete active batch: {_activeBatch.Name}", MethodStartEnd.End)
        BatchClear()

        ApplicationLogger.LogDebug(THIS_FILE, "BatchDelete", "Delete Batch", MethodStartEnd.End)
        Exit Sub

' Clears the batch before logging so a failed delete still leaves no active batch.
ErrorHandler:
        errNumber = Err.Number
        errDescription = Err.Description
        errSource = Err.Source
        BatchClear()
        WriteErrorLog(errNumber, 0, 0, errSource, Erl(), errDescription, True)
        ApplicationLogger.LogError(THIS_FILE, "BatchDelete", $"Error: {errDescription}")
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Drops the reference to the active batch and forces a collection, which the close and delete
    ''' paths rely on after every session call.
    ''' </summary>
    Private Sub BatchClear()
        _activeBatch = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Throws when the active batch's image directory is missing or cannot take a new file; the
    ''' open methods turn that into an error close of the batch.
    ''' </summary>
    Private Sub CheckImageFolder()
        ApplicationLogger.LogDebug(THIS_FILE, "CheckImageFolder", "Checking Image folder", MethodStartEnd.Start)

        If Not _activeBatch Is Nothing Then

            Dim imageDirectory = _activeBatch.ImageDir
            Dim configuration = CaptureBackend.Default.Configuration

            ApplicationLogger.LogDebug(THIS_FILE, "CheckImageFolder", $"Check Image folder: {imageDirectory} ")

            ' Retry behaviour is set from the backend configuration on each call, before any file
            ' operation in this check.
            HighAvailability.Initialize(configuration.ReliableFileSystem, configuration.MaxRetrySeconds, configuration.MillisecondsBetweenTries)
            If Not HighAvailability.TryFileOperation(Function() Directory.Exists(imageDirectory)) Then
                ApplicationLogger.LogDebug(THIS_FILE, "CheckImageFolder", "Image folder does not exists, close current batch")
                Throw New Exception(String.Format(My.Resources.clsACBatchManager_lng.InvalidImgPath, _activeBatch.Name, imageDirectory))
            End If

            Try
                Dim lockFileName As String
                ApplicationLogger.LogDebug(THIS_FILE, "CheckImageFolder", "Check if write access is available on image folder")

                ' Write test: lock.txt is created, closed and deleted in the image directory, each
                ' step through TryFileOperation.
                lockFileName = Path.Combine(imageDirectory, "lock.txt")
                HighAvailability.TryFileOperation(Function() File.CreateText(lockFileName)).Close()
                HighAvailability.TryFileOperation(Sub() File.Delete(lockFileName))
            Catch ex As Exception
                ApplicationLogger.LogError(THIS_FILE, "CheckImageFolder", $"The image folder [{imageDirectory}] of the batch cannot be accessed probably due to missing user access rights.")
                Throw New Exception(String.Format(My.Resources.clsACBatchManager_lng.Error_NoAccessToImageFolder, imageDirectory))
            End Try

            ApplicationLogger.LogDebug(THIS_FILE, "CheckImageFolder", "Check Image folder", MethodStartEnd.End)
        End If
    End Sub

#End Region

#Region "CTOR"

    ''' <summary>
    ''' Stores the module id, application name and version used later by login and filter storage;
    ''' reporting is switched on here.
    ''' </summary>
    Public Sub New(moduleId As String, applicationName As String, version As String)
        ApplicationLogger.LogDebug(THIS_FILE, "CTOR", "Initialize KC batch manager", MethodStartEnd.Start)

        _trUniqueId = moduleId
        _trApplicationName = applicationName
        _trVersion = version
        _supportsReporting = True

        ApplicationLogger.LogDebug(THIS_FILE, "CTOR", "Initialize KC batch manager", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Releases session resources once and suppresses finalization.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ApplicationLogger.LogDebug(THIS_FILE, "Dispose", "KC batch manager", MethodStartEnd.Start)
        Dispose(True)
        GC.SuppressFinalize(Me)
        ApplicationLogger.LogDebug(THIS_FILE, "Dispose", "KC batch manager", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Guarded by _disposed, so a second call does nothing; the handler is removed before logout
    ''' and the filter is saved last.
    ''' </summary>
    Private Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                If Not _runtimeSession Is Nothing Then
                    RemoveHandler _runtimeSession.BatchAvailable, AddressOf _RuntimeSession_BatchAvailable
                    _runtimeSession = Nothing
                End If
                If Not _login Is Nothing Then
                    _login.Logout()
                End If

                SaveFilterXml()
            End If
            _disposed = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Opens the active batch under this process id; callers must set _activeBatch first, as every
    ''' caller does.
    ''' </summary>
    Private Sub BatchLock()
        ApplicationLogger.LogInformation(THIS_FILE, "BatchLock", $"Batch Open, Batch Name: {_activeBatch.BatchClassName}", MethodStartEnd.Start)
        _activeBatch.BatchOpen(_processId)
        ApplicationLogger.LogInformation(THIS_FILE, "BatchLock", $"Batch Open, Batch Name: {_activeBatch.BatchClassName}", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Relays the session's notification unchanged to this manager's subscribers.
    ''' </summary>
    Private Sub _RuntimeSession_BatchAvailable()
        RaiseEvent BatchAvailable()
    End Sub

End Class
