Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder

' The main window behind the start's checks, made as the start makes it (with the product object), and the locator
' dialogs that its field definitions open.
Public Class MainWindowTests

    ''' <summary>frmMain made with the product object and shown, as the start does; gives what its loading showed.</summary>
    Friend Shared Function OpenMainWindow(ByRef window As frmMain) As List(Of String)
        Product()
        If window Is Nothing Then window = New frmMain()
        Dim opened As frmMain = window
        modMain.pfrmMain = opened
        Return Answering(Sub()
                             opened.Show()
                             Application.DoEvents()
                         End Sub)
    End Function

    ''' <summary>Closes the main window as the user does; gives what its closing showed.</summary>
    Friend Shared Function CloseMainWindow(ByVal window As frmMain, ParamArray ByVal answers As DialogResult()) As List(Of String)
        Try
            Return Answering(Sub()
                                 window.Close()
                                 Application.DoEvents()
                             End Sub, answers)
        Finally
            window.Dispose()
            modMain.pfrmMain = Nothing
        End Try
    End Function

    Friend Shared Sub NothingShown(ByVal shown As List(Of String))
        Assert.True(shown.Count = 0, String.Join(" | ", shown))
    End Sub

    <Fact>
    Public Sub MainWindow_WithTheProduct_OpensWithItsExplorerBarTreesAndViews()
        Dim window As frmMain = Nothing
        ' The errors that the window's loading would hand to the program's error dialog.
        Dim errors As New List(Of String)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, onError
        Try
            Dim shown = OpenMainWindow(window)
            ' Open: Mono's DataGridView (under the stand-in UltraGrid) fails in RefreshScrollBars when it paints one of
            ' the window's grids; that error of the toolkit is left out here and reported, the program's own are not.
            errors.RemoveAll(Function(e) e.Contains("System.Windows.Forms.DataGridView.RefreshScrollBars"))
            Assert.True(errors.Count = 0, String.Join(vbLf, errors))
            Assert.True(window.Visible, "Shown: " & String.Join(" | ", shown))
            NothingShown(shown)
            Assert.Equal({"Project", "Invoice", "Templates"}, window.UltraExplorerBar1.Groups.Select(Function(g) g.Key).ToArray())
            Assert.True(window.ClassTree.Visible)
            Assert.True(window.CtlFileLists.Visible)
            ' On request, a picture of the window for looking at it (GALTARIX_PICTURE=<file.png>).
            Dim pictureFile As String = Environment.GetEnvironmentVariable("GALTARIX_PICTURE")
            If Not String.IsNullOrEmpty(pictureFile) Then
                Using picture As New System.Drawing.Bitmap(window.Width, window.Height)
                    window.DrawToBitmap(picture, New System.Drawing.Rectangle(0, 0, window.Width, window.Height))
                    picture.Save(pictureFile)
                End Using
            End If
            NothingShown(CloseMainWindow(window))
            window = Nothing
        Finally
            RemoveHandler Application.ThreadException, onError
            If window IsNot Nothing Then CloseMainWindow(window)
        End Try
    End Sub

    ''' <summary>A command of the window's menus and toolbars, clicked as the user does.</summary>
    Friend Shared Sub Click(ByVal window As frmMain, ByVal key As String)
        GetType(Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).GetMethod("OnToolClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(window.utmMain, {window.utmMain.Tools(key)})
    End Sub

    ''' <summary>Adds a class as the user does: Add Class, then the new row's name typed and Enter.</summary>
    Friend Shared Sub AddClass(ByVal window As frmMain, ByVal name As String)
        Click(window, "AddClassNode")
        window.ClassTree.Controls.OfType(Of TextBox)().Single().Text = name
        window.ClassTree.EndEdit(True)
    End Sub

    <Fact>
    Public Sub NewProject_WithTwoClassesAndAFieldWithALocator_IsSavedAndOpensAgain()
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), "Galtarix.ProjectBuilder.Tests-" & Guid.NewGuid().ToString("N"))
        Dim window As frmMain = Nothing
        Try
            NothingShown(OpenMainWindow(window))
            Dim finishNewProject As Action(Of Form) =
                Sub(dialog)
                    Dim newProject = DirectCast(dialog, frmNewProject)
                    newProject.txtProjRoot.Text = root
                    newProject.txtProjName.Text = "Letters"
                    newProject.chkImportForContentCLS.Checked = False
                    newProject.chkImportForLayoutCLS.Checked = False
                    newProject.btnFinish.PerformClick()
                End Sub
            Dim shown = Answering(Sub() Click(window, "NewProject"), finishNewProject)
            Assert.True(shown.SequenceEqual({"frmNewProject"}), String.Join(" | ", shown))
            Dim projectFile As String = window.ProjectFilename
            Assert.True(IO.File.Exists(projectFile), projectFile)

            NothingShown(Answering(Sub()
                                       AddClass(window, "Invoice")
                                       AddClass(window, "Letter")
                                   End Sub))
            ' The field and its locator, as the field definitions' toolbar adds them to the class.
            Dim invoice As CscClass = window.Project.ClassByName("Invoice")
            Dim field As New CscFieldDefClass()
            field.Name = "InvoiceNumber"
            invoice.Fields.Add(field)
            Dim locator As New CscLocatorDefClass()
            locator.Name = "NumberLocator"
            invoice.Locators.Add(locator)
            invoice.Locators.ItemByName("NumberLocator").AssignLocatorMethod(New Galtarix.Cascade.FormatLoc.CscFormatLocatorClass())
            NothingShown(Answering(Sub() Click(window, "SaveProject")))
            NothingShown(CloseMainWindow(window))
            window = Nothing

            ' Opened again, as the start opens the project given on its command line.
            window = New frmMain()
            window.ProjectFilename = projectFile
            NothingShown(OpenMainWindow(window))
            Dim project As CscProject = window.Project
            Assert.Equal(projectFile, project.FileName)
            Assert.NotNull(project.ClassByName("Letter"))
            Dim reread As CscClass = project.ClassByName("Invoice")
            Assert.Equal("InvoiceNumber", reread.Fields.ItemByName("InvoiceNumber").Name)
            Assert.Equal("NumberLocator", reread.Locators.ItemByName("NumberLocator").Name)
        Finally
            If window IsNot Nothing Then CloseMainWindow(window)
            If IO.Directory.Exists(root) Then IO.Directory.Delete(root, True)
        End Try
    End Sub

    Private Shared Function ClassWithLocator(ByVal method As ICscExtractionMethod, ByRef project As CscProject) As CscClass
        project = New CscProjectClass()
        Dim invoice As CscClass = project.AddClass("Invoice", "")
        Dim added As New CscLocatorDefClass()
        added.Name = "InvoiceNumber"
        invoice.Locators.Add(added)
        invoice.Locators.ItemByName("InvoiceNumber").AssignLocatorMethod(method)
        Return invoice
    End Function

    <Fact>
    Public Sub DisplayLocatorDialog_OfAFormatLocator_OpensTheFormatLocatorDialogOnIt()
        Product()
        Dim project As CscProject = Nothing
        Dim invoice As CscClass = ClassWithLocator(New Galtarix.Cascade.FormatLoc.CscFormatLocatorClass(), project)
        Using fieldDefinitions As New ctlFieldDef(), viewer As New frmDocView()
            fieldDefinitions.SetProject(project)
            fieldDefinitions.SetClass(invoice)
            fieldDefinitions.SetViewer(viewer)
            ' The errors that the dialog's loading would hand to the program's error dialog.
            Dim errors As New List(Of String)
            Dim onError As Threading.ThreadExceptionEventHandler = Sub(sender, e) errors.Add(e.Exception.ToString())
            AddHandler Application.ThreadException, onError
            fieldDefinitions.DisplayLocatorDialog("InvoiceNumber")
            Application.DoEvents()
            Dim dialog = Application.OpenForms.OfType(Of Galtarix.Locator.Format.dlgLocFormat)().Single()
            Assert.True(dialog.Visible)
            fieldDefinitions.HideCurrentPropDlg()
            Application.DoEvents()
            RemoveHandler Application.ThreadException, onError
            Assert.True(errors.Count = 0, String.Join(vbLf, errors))
            Assert.Empty(Application.OpenForms.OfType(Of Galtarix.Locator.Format.dlgLocFormat)())
        End Using
    End Sub

    Private Class UnknownMethod
        Inherits Galtarix.Cascade.StandIn.ExtractionMethod

        Public Sub New()
            MyBase.New("CscPalmReadingLocator")
        End Sub
    End Class

    <Fact>
    Public Sub DisplayLocatorDialog_OfALocatorTypeWithoutADialog_SaysSo()
        Product()
        Dim project As CscProject = Nothing
        Dim invoice As CscClass = ClassWithLocator(New UnknownMethod(), project)
        Using fieldDefinitions As New ctlFieldDef()
            fieldDefinitions.SetProject(project)
            fieldDefinitions.SetClass(invoice)
            Dim shown = Answering(Sub() fieldDefinitions.DisplayLocatorDialog("InvoiceNumber"), DialogResult.OK)
            Assert.Equal({"The dialog of the locator type CscPalmReadingLocator could not be created."}, shown.ToArray())
        End Using
    End Sub

    ''' <summary>119's CreateLocatorDialog run in a domain whose folder is another program's, as that program runs it.</summary>
    Public Class LocatorDialogProbe
        Inherits MarshalByRefObject

        Public Function DialogType(ByVal methodName As String) As String
            Dim dialog As Object = ctlFieldDef.CreateLocatorDialog(methodName)
            Return If(dialog Is Nothing, Nothing, dialog.GetType().FullName)
        End Function
    End Class

    <Fact>
    Public Sub CreateLocatorDialog_InTheWpfDesignersFolder_CreatesTheLocatorsDialog()
        ' 116's LocatorView creates a locator's dialog through 119 from its own folder, with its own exe's settings; the
        ' probe is loaded from a folder of its own, so that it finds nothing beside the tests.
        Dim tests As String = GetType(LocatorDialogProbe).Assembly.Location
        Dim folder As String = IO.Path.GetDirectoryName(tests).Replace(IO.Path.Combine("tests", "Galtarix.ProjectBuilder.Tests"), IO.Path.Combine("116_GaltarixProjectBuilder", "src"))
        Dim probeFolder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "Galtarix.ProjectBuilder.Tests-" & Guid.NewGuid().ToString("N"))).FullName
        Dim probeFile As String = IO.Path.Combine(probeFolder, IO.Path.GetFileName(tests))
        IO.File.Copy(tests, probeFile)
        Dim domain As AppDomain = AppDomain.CreateDomain("116", Nothing, New AppDomainSetup With {.ApplicationBase = folder, .ConfigurationFile = IO.Path.Combine(folder, "Galtarix.ProjectBuilder.WPF.exe.config")})
        Try
            Dim probe = CType(domain.CreateInstanceFromAndUnwrap(probeFile, GetType(LocatorDialogProbe).FullName), LocatorDialogProbe)
            Assert.Equal("Galtarix.Locator.Format.dlgLocFormat", probe.DialogType("CscFormatLocator"))
        Finally
            AppDomain.Unload(domain)
            IO.Directory.Delete(probeFolder, True)
        End Try
    End Sub

End Class
