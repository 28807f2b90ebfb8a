' Part of the capture host's stand-in: a batch in the host's queues (IBatch, ACDB.Batch), the batch lists and the host's
' processes. A module opens a batch of its process's queue; the batch keeps its data while it is open and saves it when
' it is closed: to the next module of its batch class, to the exception queue (the module's ExceptionModuleID, else the
' same module) or back to the same queue, with the new state and a history entry. A batch closed after the class's last
' module is completed.
Imports System.IO
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.SDK.Data

Namespace Galtarix.Capture.SDK.Host

    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Friend NotInheritable Class HostBatch
        Implements IBatch, Global.ACDB_10_2_PageCount.Batch

        ''' <summary>HRESULT of a batch that was deleted (088 tells the user so).</summary>
        Friend Const E_BATCH_DELETED As Integer = &H80040204
        ''' <summary>HRESULT of a batch that another module has open.</summary>
        Friend Const E_BATCH_IN_USE As Integer = &H80040205
        ''' <summary>HRESULT of a batch that is not in the queue, or not open here.</summary>
        Friend Const E_BATCH_NOT_AVAILABLE As Integer = &H80040206

        Friend ReadOnly Id As Integer
        Private _root As DataElement
        Private ReadOnly _session As RuntimeSession
        Private _open As Boolean

        Friend Sub New(id As Integer, root As DataElement, session As RuntimeSession)
            Me.Id = id
            Me.Root = root
            _session = session
        End Sub

        Friend Property Root As DataElement
            Get
                Return _root
            End Get
            Set(value As DataElement)
                _root = value
                _root.Batch = Me
            End Set
        End Property

        Friend ReadOnly Property BatchElement As DataElement
            Get
                Return Root.Child("AscentCaptureRuntime").Child("Batch")
            End Get
        End Property

        Friend ReadOnly Property SetupElement As DataElement
            Get
                Return Root.Child("AscentCaptureSetup")
            End Get
        End Property

        Friend ReadOnly Property BatchState As DorvolinDbState
            Get
                Return CType(CShort(Val(Root.GetAttribute("State"))), DorvolinDbState)
            End Get
        End Property

        Friend ReadOnly Property Process As Integer
            Get
                Return CInt(Val(Root.GetAttribute("ProcessID")))
            End Get
        End Property

        Friend ReadOnly Property BatchPriority As Integer
            Get
                Return CInt(Val(BatchElement.GetAttribute("Priority")))
            End Get
        End Property

        Friend Function BatchField(fieldName As String) As String
            Dim field As DataElement = BatchElement.Child("BatchFields").ChildrenNamed("BatchField").Find(Function(f) f.GetAttribute("Name") = fieldName)
            Return If(field Is Nothing, "", field.GetAttribute("Value"))
        End Function

#Region "The host's handling of the batch's data"

        ''' <summary>A document that gets another form type gets the index fields and tables of its document class
        ''' (unless the class stays the same).</summary>
        Friend Sub FormTypeChanged(document As DataElement, oldFormType As String)
            Dim documentClass As DataElement = DocumentClassOf(document.GetAttribute("FormTypeName"))
            If documentClass Is DocumentClassOf(oldFormType) AndAlso oldFormType <> "" Then Return
            document.Child("IndexFields").Children.Clear()
            document.Child("Tables").Children.Clear()
            If documentClass Is Nothing Then Return
            For Each definition In documentClass.Child("IndexFieldDefinitions").ChildrenNamed("IndexFieldDefinition")
                Dim tableName As String = definition.GetAttribute("TableName")
                If tableName = "" Then
                    AddIndexField(document.Child("IndexFields"), definition)
                ElseIf Not document.Child("Tables").ChildrenNamed("Table").Exists(Function(t) t.GetAttribute("Name") = tableName) Then
                    Dim table As DataElement = document.Child("Tables").Add(DataElement.Create("Table"))
                    table.SetAttribute("Name", tableName)
                    ElementCreated(table.Child("TableRows").Add(DataElement.Create("TableRow")))
                End If
            Next
        End Sub

        ''' <summary>A new table row gets the index fields of its table's columns.</summary>
        Friend Sub ElementCreated(element As DataElement)
            If element.Name <> "TableRow" OrElse element.Parent.Parent Is Nothing OrElse element.Parent.Parent.Parent Is Nothing Then Return
            Dim table As DataElement = element.Parent.Parent
            Dim document As DataElement = table.Parent.Parent
            If document Is Nothing Then Return
            Dim documentClass As DataElement = DocumentClassOf(document.GetAttribute("FormTypeName"))
            If documentClass Is Nothing Then Return
            For Each definition In documentClass.Child("IndexFieldDefinitions").ChildrenNamed("IndexFieldDefinition")
                If definition.GetAttribute("TableName") = table.GetAttribute("Name") Then AddIndexField(element.Child("IndexFields"), definition)
            Next
        End Sub

        Private Shared Sub AddIndexField(list As DataElement, definition As DataElement)
            Dim field As DataElement = list.Add(DataElement.Create("IndexField"))
            field.SetAttribute("Name", definition.GetAttribute("Name"))
            field.SetAttribute("Value", definition.GetAttribute("DefaultValue"))
        End Sub

        Private Function DocumentClassOf(formTypeName As String) As DataElement
            If formTypeName = "" Then Return Nothing
            Return SetupElement.Child("DocumentClasses").ChildrenNamed("DocumentClass").Find(
                Function(c) c.Child("FormTypes").ChildrenNamed("FormType").Exists(Function(f) f.GetAttribute("Name") = formTypeName))
        End Function

#End Region

#Region "ACDB.Batch, ACDB10.Batch"

        Private ReadOnly Property Name As String Implements Global.ACDB.Batch.Name
            Get
                Return BatchElement.GetAttribute("Name")
            End Get
        End Property

        Private ReadOnly Property BatchClassName As String Implements Global.ACDB.Batch.BatchClassName
            Get
                Return BatchElement.GetAttribute("BatchClassName")
            End Get
        End Property

        Private ReadOnly Property ExternalBatchID As Integer Implements Global.ACDB.Batch.ExternalBatchID, IBatch.BatchId
            Get
                Return Id
            End Get
        End Property

        Private ReadOnly Property CreateDate As String Implements Global.ACDB.Batch.CreateDate
            Get
                Return BatchElement.GetAttribute("CreationDateTime")
            End Get
        End Property

        Private ReadOnly Property DocumentCount As Integer Implements Global.ACDB.Batch.DocumentCount
            Get
                Return BatchElement.Descendants("Document").Count()
            End Get
        End Property

        Private ReadOnly Property PageCount As Integer Implements Global.ACDB_10_2_PageCount.Batch.PageCount
            Get
                Return BatchElement.Descendants("Page").Count()
            End Get
        End Property

        Private ReadOnly Property Priority As Integer Implements Global.ACDB.Batch.Priority
            Get
                Return BatchPriority
            End Get
        End Property

        Private ReadOnly Property ProcessID As Integer Implements Global.ACDB.Batch.ProcessID
            Get
                Return Process
            End Get
        End Property

        Private ReadOnly Property StationID As String Implements Global.ACDB.Batch.StationID
            Get
                Return Root.GetAttribute("StationID")
            End Get
        End Property

        Private ReadOnly Property State As DorvolinDbState Implements Global.ACDB.Batch.State
            Get
                Return BatchState
            End Get
        End Property

        Private Function ExtractSetupACDataElement(reserved As Integer) As Global.DBLiteOpt.ACDataElement Implements Global.ACDB.Batch.ExtractSetupACDataElement
            Return Wrap(Of Global.DBLiteOpt.ACDataElement)(SetupElement)
        End Function

        Private ReadOnly Property BatchFieldValue As String Implements Global.ACDB10.Batch.BatchFieldValue
            Get
                Return If(_session Is Nothing, "", BatchField(_session.FilterBatchField))
            End Get
        End Property

        Private ReadOnly Property HasError As Boolean Implements Global.ACDB10.Batch.HasError
            Get
                Return BatchState = DorvolinDbState.Error
            End Get
        End Property

        Private ReadOnly Property ScanStationID As String Implements Global.ACDB10.Batch.ScanStationID
            Get
                Return Root.GetAttribute("ScanStationID")
            End Get
        End Property

        Private ReadOnly Property ScanUser As String Implements Global.ACDB10.Batch.ScanUser
            Get
                Return Root.GetAttribute("ScanUser")
            End Get
        End Property

#End Region

#Region "IBatch"

        Private ReadOnly Property ImageDir As String Implements IBatch.ImageDir
            Get
                Return Path.Combine(BatchElement.GetAttribute("ImageDirectory"), Id.ToString("X8"))
            End Get
        End Property

        Private Property CustomStorageString(cssName As String) As String Implements IBatch.CustomStorageString
            Get
                Dim css As DataElement = Root.Child("CustomStorageStrings").ChildrenNamed("CustomStorageString").Find(Function(c) c.GetAttribute("Name") = cssName)
                Return If(css Is Nothing, "", css.GetAttribute("Value"))
            End Get
            Set(value As String)
                Dim list As DataElement = Root.Child("CustomStorageStrings")
                Dim css As DataElement = list.ChildrenNamed("CustomStorageString").Find(Function(c) c.GetAttribute("Name") = cssName)
                If css Is Nothing Then
                    css = list.Add(New DataElement("CustomStorageString"))
                    css.SetAttribute("Name", cssName)
                End If
                css.SetAttribute("Value", value)
                If Not _open Then CaptureHost.Locked(Sub() CaptureHost.SaveBatch(Id, Root))
            End Set
        End Property

        Private ReadOnly Property CustomPublishedDataFolder(moduleId As String) As String Implements IBatch.CustomPublishedDataFolder
            Get
                Return Path.Combine(CaptureHost.BatchClassesPath, BatchClassName, moduleId)
            End Get
        End Property

        Private WriteOnly Property Reserved01 As Short Implements IBatch.Reserved01
            Set(value As Short)
                Root.SetAttribute("Reserved01", CStr(value))
            End Set
        End Property

        Private Function ExtractRuntimeACDataElement(reserved As Integer) As IACDataElement Implements IBatch.ExtractRuntimeACDataElement
            Return Wrap(Of IACDataElement)(Root.Child("AscentCaptureRuntime"))
        End Function

        Private Function GenerateDocumentUniqueID2() As Integer Implements IBatch.GenerateDocumentUniqueID2
            Return CaptureHost.Locked(Function() CaptureHost.NextNumber("NextDocumentUniqueID"))
        End Function

        ''' <summary>Opens the batch from the host's files, where it is in the process's queue and not open
        ''' elsewhere.</summary>
        Friend Sub Open(processId As Integer)
            CaptureHost.Locked(
                Sub()
                    Dim current As DataElement = CaptureHost.LoadBatch(Id)
                    If current Is Nothing Then Throw New COMException("The batch " & Id & " was deleted.", E_BATCH_DELETED)
                    Dim openedBy As String = current.GetAttribute("OpenedBy")
                    If openedBy <> "" AndAlso openedBy <> SessionToken Then Throw New COMException("The batch " & Id & " is open in another module.", E_BATCH_IN_USE)
                    If CInt(Val(current.GetAttribute("ProcessID"))) <> processId Then Throw New COMException("The batch " & Id & " is not in the queue of process " & processId & ".", E_BATCH_NOT_AVAILABLE)
                    current.SetAttribute("State", CStr(CInt(DorvolinDbState.InProgress)))
                    current.SetAttribute("OpenedBy", SessionToken)
                    If _session IsNot Nothing Then current.SetAttribute("StationID", _session.Station)
                    Root = current
                    CaptureHost.SaveBatch(Id, Root)
                End Sub)
            _open = True
        End Sub

        Private ReadOnly Property SessionToken As String
            Get
                Return Diagnostics.Process.GetCurrentProcess().Id & ":" & If(_session Is Nothing, "host", _session.Token)
            End Get
        End Property

        Private Sub BatchOpen(processId As Integer) Implements IBatch.BatchOpen
            Open(processId)
        End Sub

        Private Sub BatchClose(newState As DorvolinDbState, queue As DorvolinDbQueue, exceptionCode As Integer, exceptionText As String) Implements IBatch.BatchClose
            Dim moduleId As String = BatchElement.GetAttribute("ModuleID")
            Dim modules As List(Of DataElement) = BatchElement.Child("BatchModules").ChildrenNamed("BatchModule")
            Dim current As Integer = modules.FindIndex(Function(m) m.GetAttribute("ModuleID") = moduleId)
            Dim target As String = moduleId
            Select Case queue
                Case DorvolinDbQueue.Next
                    Dim following As DataElement = modules.Skip(current + 1).FirstOrDefault(Function(m) m.GetAttribute("Enabled") <> "0")
                    If following Is Nothing Then
                        target = ""
                        newState = DorvolinDbState.Completed
                    Else
                        target = following.GetAttribute("ModuleID")
                    End If
                Case DorvolinDbQueue.Exception
                    If current >= 0 AndAlso modules(current).GetAttribute("ExceptionModuleID") <> "" Then target = modules(current).GetAttribute("ExceptionModuleID")
            End Select
            CloseTo(target, newState, exceptionCode, exceptionText)
        End Sub

        Private Sub BatchCloseWithModuleID(moduleId As String, newState As DorvolinDbState) Implements IBatch.BatchCloseWithModuleID
            CloseTo(moduleId, newState, 0, "")
        End Sub

        Private Sub CloseTo(moduleId As String, newState As DorvolinDbState, exceptionCode As Integer, exceptionText As String)
            If Not _open Then Throw New COMException("The batch " & Id & " is not open.", E_BATCH_NOT_AVAILABLE)
            Dim entry As DataElement = BatchElement.Child("BatchHistoryEntries").Add(New DataElement("BatchHistoryEntry"))
            entry.SetAttribute("ModuleID", BatchElement.GetAttribute("ModuleID"))
            entry.SetAttribute("UserID", If(_session Is Nothing, Environment.UserName, _session.User))
            entry.SetAttribute("StationID", Root.GetAttribute("StationID"))
            entry.SetAttribute("EndDateTime", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"))
            BatchElement.SetAttribute("ModuleID", moduleId)
            Root.SetAttribute("ProcessID", CStr(If(moduleId = "", 0, CaptureHost.ProcessOf(moduleId))))
            Root.SetAttribute("State", CStr(CInt(newState)))
            Root.SetAttribute("OpenedBy", "")
            Root.SetAttribute("ErrorCode", CStr(exceptionCode))
            Root.SetAttribute("ErrorText", exceptionText)
            CaptureHost.Locked(Sub() CaptureHost.SaveBatch(Id, Root))
            _open = False
        End Sub

        Private Sub BatchDelete() Implements IBatch.BatchDelete
            CaptureHost.Locked(Sub() File.Delete(CaptureHost.BatchFile(Id)))
            _open = False
        End Sub

#End Region

    End Class

    ''' <summary>A list of batches, counted from 1.</summary>
    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Friend NotInheritable Class BatchList
        Implements IBatchCollection, Global.ACDB.BatchCollection, Global.ACDB10.BatchCollection

        Private ReadOnly _batches As List(Of HostBatch)

        Friend Sub New(batches As List(Of HostBatch))
            _batches = batches
        End Sub

        Private ReadOnly Property Count As Integer Implements IBatchCollection.Count, Global.ACDB.BatchCollection.Count, Global.ACDB10.BatchCollection.Count
            Get
                Return _batches.Count
            End Get
        End Property

        Private ReadOnly Property Item(index As Integer) As IBatch Implements IBatchCollection.Item
            Get
                Return Wrap(Of IBatch)(_batches(index - 1))
            End Get
        End Property

        Private ReadOnly Property BatchItem(index As Integer) As Global.ACDB.Batch Implements Global.ACDB.BatchCollection.Item
            Get
                Return Wrap(Of Global.ACDB.Batch)(_batches(index - 1))
            End Get
        End Property

        Private ReadOnly Property Batch10Item(index As Integer) As Global.ACDB10.Batch Implements Global.ACDB10.BatchCollection.Item
            Get
                Return Wrap(Of Global.ACDB10.Batch)(_batches(index - 1))
            End Get
        End Property

    End Class

    ''' <summary>A process of the host: the queue of a module.</summary>
    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Friend NotInheritable Class HostProcess
        Implements Global.ACDB.Process

        Private ReadOnly _id As Integer
        Private ReadOnly _name As String

        Friend Sub New(id As Integer, name As String)
            _id = id
            _name = name
        End Sub

        Private ReadOnly Property ProcessID As Integer Implements Global.ACDB.Process.ProcessID
            Get
                Return _id
            End Get
        End Property

        Private ReadOnly Property Name As String Implements Global.ACDB.Process.Name
            Get
                Return _name
            End Get
        End Property

    End Class

    ''' <summary>The host's processes, counted from 1.</summary>
    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Friend NotInheritable Class ProcessList
        Implements IProcessCollection, Global.ACDB.ProcessCollection

        Private ReadOnly _processes As List(Of HostProcess)

        Friend Sub New(processes As List(Of HostProcess))
            _processes = processes
        End Sub

        Private ReadOnly Property Count As Integer Implements IProcessCollection.Count, Global.ACDB.ProcessCollection.Count
            Get
                Return _processes.Count
            End Get
        End Property

        Private ReadOnly Property Item(index As Integer) As Global.ACDB.Process Implements IProcessCollection.Item, Global.ACDB.ProcessCollection.Item
            Get
                Return Wrap(Of Global.ACDB.Process)(_processes(index - 1))
            End Get
        End Property

    End Class

End Namespace
