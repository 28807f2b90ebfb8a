Imports Galtarix.Cascade.Project
Imports Galtarix.Locator
Imports Moq

' What the designer hands a locator dialog (a project of the engine stand-in, a class with the locator, the host's
' window and viewer as mocks), and the user's hand on the dialog under Xvfb: finding controls, answering the message
' boxes it shows (Mono's WinForms, whose message box is a form of its own).
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module DialogHost

    ''' <summary>A project with a class "Invoice" that holds a locator of this name and method.</summary>
    Friend Function LocatorOf(ByVal name As String, ByVal method As ICscExtractionMethod, ByRef project As CscProject, ByRef invoice As CscClass) As CscLocatorDef
        project = New CscProjectClass()
        invoice = project.AddClass("Invoice", "")
        Dim added As New CscLocatorDefClass()
        added.Name = name
        invoice.Locators.Add(added)
        Dim locator As CscLocatorDef = invoice.Locators.ItemByName(name)
        locator.AssignLocatorMethod(method)
        Return locator
    End Function

    ''' <summary>A project read from a file of the engine stand-in that holds one database of this name.</summary>
    Friend Function ProjectWithDatabase(ByVal name As String) As CscProject
        Dim project As CscProject = New CscProjectClass()
        project.LoadFromString("<GaltarixEngineStandIn><object type=""CscProjectClass"" id=""1""><value name=""Databases"" type=""CscDatabasesClass"" id=""2"">" &
                               "<item type=""CscDatabaseClass"" id=""3""><value name=""Name"" type=""String"">" & name & "</value></item></value></object></GaltarixEngineStandIn>")
        Return project
    End Function

    ''' <summary>Another locator of the class, before the ones added after it.</summary>
    Friend Function AddLocator(ByVal invoice As CscClass, ByVal name As String, ByVal method As ICscExtractionMethod) As CscLocatorDef
        Dim added As New CscLocatorDefClass()
        added.Name = name
        invoice.Locators.Add(added)
        Dim locator As CscLocatorDef = invoice.Locators.ItemByName(name)
        locator.AssignLocatorMethod(method)
        Return locator
    End Function

    ''' <summary>The host window and the registry key of its settings, as the designer hands them to the dialogs (modInfo).</summary>
    Friend Function Host() As Mock(Of IApplicationWindow)
        Dim window As New Mock(Of IApplicationWindow)()
        pApplicationWindow = window.Object
        REG_ROOT = "Software\Galtarix\Project Builder"
        HKLM_REG_KEY_LANGUAGES = REG_ROOT & "\Languages"
        REG_SEC_SETTINGS = "Settings"
        Return window
    End Function

    ''' <summary>The host's document viewer, with its viewer control.</summary>
    Friend Function Viewer() As Mock(Of IDocumentViewer)
        Dim documentViewer As New Mock(Of IDocumentViewer)()
        documentViewer.Setup(Function(v) v.GetViewer()).Returns(New Galtarix.Memphis.Viewer.AxMpsViewer())
        Return documentViewer
    End Function

    ''' <summary>A document node whose XDoc representation is the document.</summary>
    Friend Function NodeOf(ByVal document As Galtarix.Cascade.XDoc.CscXDocument) As CscDocNode
        Dim representation As New Mock(Of CscXDocNode)()
        representation.SetupGet(Function(r) r.XDoc).Returns(document)
        Dim node As New Mock(Of CscDocNode)()
        node.Setup(Function(n) n.GetRepresentation("XDoc")).Returns(representation.As(Of CscRepresentation)().Object)
        Return node.Object
    End Function

    ''' <summary>A document node made from the document's file, as the designer makes its nodes (ctlFileLists).</summary>
    Friend Function NodeFromFile(ByVal document As Galtarix.Cascade.XDoc.CscXDocument) As CscDocNode
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "i40-" & Guid.NewGuid().ToString("N") & ".xdc")
        document.SaveAs(file, False)
        Dim representation As CscXDocNode = New CscXDocNodeClass()
        representation.SetFileName(file, CscXDocNodeFileType.CscXDocNodeFileTypeXDC)
        representation.DeleteFieldsOnLoad = False
        Dim node As CscDocNode = New CscDocNodeClass()
        node.Representations.Append(representation)
        Return node
    End Function

    ''' <summary>A document made from a text file of these lines.</summary>
    Friend Function TextDocument(ParamArray ByVal lines As String()) As Galtarix.Cascade.XDoc.CscXDocument
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "i17-" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllLines(file, lines)
        Dim document As New Galtarix.Cascade.XDoc.CscXDocument()
        document.Import(file, "TEXT")
        Return document
    End Function

    Friend Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Runs an action and answers each message box it shows in turn; gives their texts.</summary>
    Friend Function Answering(ByVal action As Action, ParamArray ByVal answers As DialogResult()) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New List(Of Form)
        Dim onIdle As EventHandler =
            Sub(sender, e)
                Dim shown As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso Not handled.Contains(f))
                If shown Is Nothing Then Return
                handled.Add(shown)
                Dim text = shown.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                texts.Add(If(text Is Nothing, shown.Text, CStr(text.GetValue(shown))))
                shown.DialogResult = If(handled.Count <= answers.Length, answers(handled.Count - 1), DialogResult.Cancel)
            End Sub
        AddHandler Application.Idle, onIdle
        Try
            action()
        Finally
            RemoveHandler Application.Idle, onIdle
        End Try
        Return texts
    End Function

End Module
