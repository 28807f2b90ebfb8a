Imports Galtarix.Cascade.Project
Imports Galtarix.Locator
Imports Moq

' What the designer hands a locator dialog (a project of the engine stand-in, a class with the locator of the dialog's
' type, the host's window and viewer as mocks) and the user's hand on the dialog: its controls found by name, the
' message boxes it shows answered (Mono's message box is a form of its own).
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module DialogHost

    ''' <summary>A project, saved in a folder of its own, with a class "Invoice" that holds a locator of this name and
    ''' method.</summary>
    Friend Function LocatorOf(ByVal name As String, ByVal method As ICscExtractionMethod, ByRef project As CscProject, ByRef invoice As CscClass) As CscLocatorDef
        project = New CscProjectClass()
        invoice = project.AddClass("Invoice", "")
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "i17b-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        project.Save(IO.Path.Combine(folder, "Project.fpr"))
        Dim added As New CscLocatorDefClass()
        added.Name = name
        invoice.Locators.Add(added)
        Dim locator As CscLocatorDef = invoice.Locators.ItemByName(name)
        locator.AssignLocatorMethod(method)
        Return locator
    End Function

    ''' <summary>The host window and the registry key of its settings, as the designer sets them (modInfo).</summary>
    Friend Function Host() As Mock(Of IApplicationWindow)
        Dim window As New Mock(Of IApplicationWindow)()
        pApplicationWindow = window.Object
        REG_ROOT = "Software\Galtarix\Project Builder"
        REG_SEC_SETTINGS = "Settings"
        HKLM_REG_KEY_LANGUAGES = REG_ROOT & "\Languages"
        Return window
    End Function

    ''' <summary>The host's document viewer, with its viewer control.</summary>
    Friend Function Viewer() As IDocumentViewer
        Dim documentViewer As New Mock(Of IDocumentViewer)()
        documentViewer.Setup(Function(v) v.GetViewer()).Returns(New Galtarix.Memphis.Viewer.AxMpsViewer())
        Return documentViewer.Object
    End Function

    ''' <summary>A document node whose XDoc representation is a new document.</summary>
    Friend Function DocumentNode(ByRef document As Galtarix.Cascade.XDoc.CscXDocument) As CscDocNode
        document = New Galtarix.Cascade.XDoc.CscXDocument()
        Return NodeOf(document)
    End Function

    Friend Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>A component of a control that its designer keeps to itself (an error provider, a data source).</summary>
    Friend Function Part(Of T)(ByVal owner As Control, ByVal name As String) As T
        Return DirectCast(owner.GetType().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(owner), T)
    End Function

    ''' <summary>Clicks the dialog's Close button, which saves the settings and closes it.</summary>
    Friend Sub CloseAndSave(ByVal dialog As Control)
        Find(Of Button)(dialog, "btnClose").PerformClick()
    End Sub

    ''' <summary>Clicks the dialog's Test button (the plain one, or the one that asks for the input locators' mode).</summary>
    Friend Sub ClickTest(ByVal dialog As Control)
        Dim plain = Find(Of Button)(dialog, "_testButton")
        If plain.Enabled Then
            plain.PerformClick()
        Else
            ' The button part of the drop-down button (its arrow part drops down the test modes).
            Dim dropDown = Find(Of Button)(dialog, "_testDropDownButton")
            Cursor.Position = dropDown.PointToScreen(New Drawing.Point(4, 4))
            dropDown.PerformClick()
        End If
    End Sub

    ''' <summary>The rows of the result view of the Test tab: each row's cell texts.</summary>
    Friend Function Results(ByVal dialog As Control) As List(Of String())
        Dim tree = Find(Of Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)(dialog, "Tree_Alternatives")
        Dim rows As New List(Of String())
        For row As Integer = 0 To tree.ListCount - 1
            Dim cells(tree.Columns - 1) As String
            For column As Short = 0 To CShort(tree.Columns - 1)
                cells(column) = tree.CellText(row, column)
            Next
            rows.Add(cells)
        Next
        Return rows
    End Function

    ''' <summary>A document made from a text file of these lines.</summary>
    Friend Function TextDocument(ParamArray ByVal lines As String()) As Galtarix.Cascade.XDoc.CscXDocument
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "i17b-" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllLines(file, lines)
        Dim document As New Galtarix.Cascade.XDoc.CscXDocument()
        document.Import(file, "TEXT")
        Return document
    End Function

    ''' <summary>A document node whose XDoc representation is the document.</summary>
    Friend Function NodeOf(ByVal document As Galtarix.Cascade.XDoc.CscXDocument) As CscDocNode
        Dim representation As New Mock(Of CscXDocNode)()
        representation.SetupGet(Function(r) r.XDoc).Returns(document)
        Dim node As New Mock(Of CscDocNode)()
        node.Setup(Function(n) n.GetRepresentation("XDoc")).Returns(representation.As(Of CscRepresentation)().Object)
        Return node.Object
    End Function

    ''' <summary>Runs an action and answers each message box or input box that it shows in turn: a DialogResult
    ''' closes it so, a text is typed into the input box, which is then closed with OK (OK where no answer is left).
    ''' Gives the texts that the message boxes showed.</summary>
    Friend Function Answering(ByVal action As Action, ParamArray ByVal answers As Object()) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New List(Of Form)
        Dim onIdle As EventHandler =
            Sub(sender, e)
                Dim shown As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso Not handled.Contains(f))
                If shown Is Nothing Then Return
                handled.Add(shown)
                Dim answer As Object = If(handled.Count <= answers.Length, answers(handled.Count - 1), DialogResult.OK)
                Dim text = shown.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If text IsNot Nothing Then texts.Add(CStr(text.GetValue(shown)))
                If TypeOf answer Is String Then
                    shown.Controls.OfType(Of TextBox)().Single().Text = CStr(answer)
                    answer = DialogResult.OK
                End If
                shown.DialogResult = DirectCast(answer, DialogResult)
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
