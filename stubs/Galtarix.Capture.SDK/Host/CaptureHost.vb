' Part of the capture host's stand-in: where the host keeps its data and what the host itself does with it. There is
' no host program here; the stand-in keeps, under the host's server path (its registry key, see
' Galtarix.SDK.CaptureInfo):
'   BatchClasses\<name>.xml   a published batch class: its setup data (AscentCaptureSetup with BatchClasses\BatchClass,
'                             DocumentClasses, FolderClasses); the BatchClass element lists the modules that its batches
'                             pass in BatchModules\BatchModule (ModuleID, optional ExceptionModuleID and Name)
'   Batches\<ID as 8 hex digits>.xml   a batch: its queue (process, state, who has it open), its custom storage
'                             strings, its runtime data (AscentCaptureRuntime\Batch with folders, documents, pages,
'                             index fields, tables, batch fields, history) and its batch class's setup data
'   Batches\Host.xml          the host's counters and its processes (one per module ID, in the order they were met)
'   Images\<batch ID>         the batch's image folder
' CreateBatch is the host's scan step: it makes a batch of a batch class, ready in the queue of the class's first module.
' GetBatchClass gives a published batch class as the admin module gives it to its setup plug-ins.
Imports System.IO
Imports System.Xml.Linq
Imports Galtarix.Capture.AdminModule.InteropServices
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.SDK.Host

Namespace Galtarix.Capture.SDK

    Public NotInheritable Class CaptureHost

        Private Shared ReadOnly LockObject As New Object
        Private Shared _lockDepth As Integer

        Private Sub New()
        End Sub

        ''' <summary>The host's server path, from its registry key (on a session's watcher thread, its session's).</summary>
        Public Shared ReadOnly Property ServerPath As String
            Get
                Return If(_sessionServerPath, New Galtarix.SDK.CaptureInfo.CaptureInfo().ServerPath)
            End Get
        End Property

        ' Mono's registry does not take one key read on two threads at once (a key closed on one thread drops the key
        ' that the other has open, whose values then read as missing), so a session's watcher thread does not read it.
        <ThreadStatic> Private Shared _sessionServerPath As String

        ''' <summary>Runs the work of a session's watcher thread in the session's server path.</summary>
        Friend Shared Function InSession(Of T)(serverPath As String, work As Func(Of T)) As T
            _sessionServerPath = serverPath
            Try
                Return work()
            Finally
                _sessionServerPath = Nothing
            End Try
        End Function

        Friend Shared ReadOnly Property BatchesPath As String
            Get
                Return Path.Combine(ServerPath, "Batches")
            End Get
        End Property

        Friend Shared ReadOnly Property BatchClassesPath As String
            Get
                Return Path.Combine(ServerPath, "BatchClasses")
            End Get
        End Property

        ''' <summary>
        ''' Makes a batch of the batch class (its setup data as published now), ready in the queue of the class's first
        ''' module, with one document of each of the given form types; gives its ID.
        ''' </summary>
        Public Shared Function CreateBatch(batchClassName As String, batchName As String, ParamArray formTypeNames As String()) As Integer
            Dim setup As DataElement = LoadBatchClass(batchClassName)
            Dim batchClass As DataElement = FindBatchClass(setup, batchClassName)
            Dim modules As List(Of DataElement) = batchClass.Child("BatchModules").ChildrenNamed("BatchModule")
            If modules.Count = 0 Then Throw New InvalidOperationException("The batch class " & batchClassName & " lists no modules.")
            Return Locked(Function()
                              Dim id As Integer = NextNumber("NextBatchID")
                              Dim root As New DataElement("CaptureBatch")
                              Dim batch As New HostBatch(id, root, Nothing)
                              Dim runtimeBatch As DataElement = batch.BatchElement
                              Dim imageDirectory As String = Path.Combine(ServerPath, "Images")
                              runtimeBatch.SetAttribute("Name", batchName)
                              runtimeBatch.SetAttribute("ExternalBatchID", CStr(id))
                              runtimeBatch.SetAttribute("BatchClassName", batchClassName)
                              runtimeBatch.SetAttribute("ModuleID", modules(0).GetAttribute("ModuleID"))
                              runtimeBatch.SetAttribute("CreationUserID", Environment.UserName)
                              runtimeBatch.SetAttribute("CreationSiteName", New Galtarix.SDK.CaptureInfo.CaptureInfo().SiteName)
                              runtimeBatch.SetAttribute("CreationDateTime", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"))
                              runtimeBatch.SetAttribute("ImageDirectory", imageDirectory)
                              runtimeBatch.SetAttribute("Priority", If(batchClass.HasAttribute("Priority"), batchClass.GetAttribute("Priority"), "5"))
                              runtimeBatch.SetAttribute("BatchGUID", "{" & Guid.NewGuid().ToString().ToUpperInvariant() & "}")
                              runtimeBatch.SetAttribute("Description", batchClass.GetAttribute("Description"))
                              For Each batchModule In modules
                                  Dim copy As DataElement = runtimeBatch.Child("BatchModules").Add(DataElement.Create("BatchModule"))
                                  For Each attributeName In batchModule.AttributeNames
                                      copy.SetAttribute(attributeName, batchModule.GetAttribute(attributeName))
                                  Next
                              Next
                              For Each definition In batchClass.Child("BatchFieldDefinitions").ChildrenNamed("BatchFieldDefinition")
                                  Dim field As DataElement = runtimeBatch.Child("BatchFields").Add(DataElement.Create("BatchField"))
                                  field.SetAttribute("Name", definition.GetAttribute("Name"))
                                  field.SetAttribute("Value", definition.GetAttribute("DefaultValue"))
                              Next
                              runtimeBatch.Child("Pages")
                              runtimeBatch.Child("Folders")
                              root.Add(setup)
                              For Each formTypeName In formTypeNames
                                  runtimeBatch.Child("Documents").Add(DataElement.Create("Document")).SetAttribute("FormTypeName", formTypeName)
                              Next
                              root.SetAttribute("ProcessID", CStr(ProcessOf(modules(0).GetAttribute("ModuleID"))))
                              root.SetAttribute("State", CStr(CInt(DorvolinDbState.Ready)))
                              root.SetAttribute("ScanStationID", Environment.MachineName)
                              root.SetAttribute("ScanUser", Environment.UserName)
                              Directory.CreateDirectory(Path.Combine(imageDirectory, id.ToString("X8")))
                              SaveBatch(id, root)
                              Return id
                          End Function)
        End Function

        ''' <summary>A published batch class, as the admin module hands it to its setup plug-ins; what is set on it is
        ''' published at once (batches made afterwards get it).</summary>
        Public Shared Function GetBatchClass(batchClassName As String) As IBatchClass
            Return New AdminBatchClass(batchClassName)
        End Function

#Region "The host's files"

        ''' <summary>Runs the work while no other work of the host runs (in this program, and in others that honour
        ''' the host's lock file).</summary>
        Friend Shared Function Locked(Of T)(work As Func(Of T)) As T
            SyncLock LockObject
                If _lockDepth > 0 Then Return work()
                Directory.CreateDirectory(BatchesPath)
                Dim lockFile As FileStream = Nothing
                Dim deadline As DateTime = DateTime.Now.AddSeconds(30)
                Do
                    Try
                        lockFile = New FileStream(Path.Combine(BatchesPath, "Host.lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None)
                    Catch ex As IOException When DateTime.Now < deadline
                        Threading.Thread.Sleep(20)
                    End Try
                Loop While lockFile Is Nothing
                Using lockFile
                    _lockDepth += 1
                    Try
                        Return work()
                    Finally
                        _lockDepth -= 1
                    End Try
                End Using
            End SyncLock
        End Function

        Friend Shared Sub Locked(work As Action)
            Locked(Function()
                       work()
                       Return True
                   End Function)
        End Sub

        Private Shared Function HostFile() As String
            Return Path.Combine(BatchesPath, "Host.xml")
        End Function

        Private Shared Function LoadHost() As DataElement
            Return If(File.Exists(HostFile()), DataElement.FromXml(XElement.Load(HostFile())), New DataElement("Host"))
        End Function

        ''' <summary>The next number of a counter of the host (from 1); to be called while locked.</summary>
        Friend Shared Function NextNumber(counter As String) As Integer
            Dim host As DataElement = LoadHost()
            Dim number As Integer = If(host.HasAttribute(counter), CInt(host.GetAttribute(counter)), 1)
            host.SetAttribute(counter, CStr(number + 1))
            Save(host, HostFile())
            Return number
        End Function

        ''' <summary>The process of a module (registered when first met).</summary>
        Friend Shared Function ProcessOf(moduleId As String) As Integer
            Return Locked(Function()
                              Dim host As DataElement = LoadHost()
                              Dim process As DataElement = host.ChildrenNamed("Process").Find(Function(p) p.GetAttribute("ModuleID") = moduleId)
                              If process Is Nothing Then
                                  process = host.Add(New DataElement("Process"))
                                  process.SetAttribute("ProcessID", CStr(host.ChildrenNamed("Process").Count))
                                  process.SetAttribute("ModuleID", moduleId)
                                  Save(host, HostFile())
                              End If
                              Return CInt(process.GetAttribute("ProcessID"))
                          End Function)
        End Function

        ''' <summary>The host's processes: their IDs and module IDs.</summary>
        Friend Shared Function Processes() As List(Of KeyValuePair(Of Integer, String))
            Return Locked(Function() LoadHost().ChildrenNamed("Process").Select(Function(p) New KeyValuePair(Of Integer, String)(CInt(p.GetAttribute("ProcessID")), p.GetAttribute("ModuleID"))).ToList())
        End Function

        Friend Shared Function BatchFile(id As Integer) As String
            Return Path.Combine(BatchesPath, id.ToString("X8") & ".xml")
        End Function

        Friend Shared Function BatchIds() As List(Of Integer)
            If Not Directory.Exists(BatchesPath) Then Return New List(Of Integer)
            Dim ids As New List(Of Integer)
            For Each file In Directory.GetFiles(BatchesPath, "*.xml")
                Dim id As Integer
                If Integer.TryParse(Path.GetFileNameWithoutExtension(file), Globalization.NumberStyles.HexNumber, Nothing, id) Then ids.Add(id)
            Next
            ids.Sort()
            Return ids
        End Function

        ''' <summary>The batch's data as saved, or Nothing where the batch is gone.</summary>
        Friend Shared Function LoadBatch(id As Integer) As DataElement
            Dim file As String = BatchFile(id)
            If Not IO.File.Exists(file) Then Return Nothing
            Return DataElement.FromXml(XElement.Load(file))
        End Function

        Friend Shared Sub SaveBatch(id As Integer, root As DataElement)
            Save(root, BatchFile(id))
        End Sub

        Friend Shared Function BatchClassNames() As List(Of String)
            If Not Directory.Exists(BatchClassesPath) Then Return New List(Of String)
            Return Directory.GetFiles(BatchClassesPath, "*.xml").Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(n) n).ToList()
        End Function

        Friend Shared Function LoadBatchClass(batchClassName As String) As DataElement
            Dim file As String = Path.Combine(BatchClassesPath, batchClassName & ".xml")
            If Not IO.File.Exists(file) Then Throw New FileNotFoundException("The batch class " & batchClassName & " is not published.", file)
            Return DataElement.FromXml(XElement.Load(file))
        End Function

        Friend Shared Sub SaveBatchClass(batchClassName As String, setup As DataElement)
            Save(setup, Path.Combine(BatchClassesPath, batchClassName & ".xml"))
        End Sub

        Friend Shared Function FindBatchClass(setup As DataElement, batchClassName As String) As DataElement
            Dim batchClass As DataElement = setup.Child("BatchClasses").ChildrenNamed("BatchClass").Find(Function(c) c.GetAttribute("Name") = batchClassName)
            If batchClass Is Nothing Then Throw New InvalidDataException("The setup data does not hold the batch class " & batchClassName & ".")
            Return batchClass
        End Function

        ''' <summary>Writes the file in one step (a new file replaces the old).</summary>
        Private Shared Sub Save(element As DataElement, file As String)
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            Dim temporary As String = file & ".new"
            element.ToXml().Save(temporary)
            If IO.File.Exists(file) Then IO.File.Delete(file)
            IO.File.Move(temporary, file)
        End Sub

#End Region

    End Class

End Namespace
