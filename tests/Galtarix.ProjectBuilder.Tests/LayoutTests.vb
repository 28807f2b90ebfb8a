Imports Galtarix.ProjectBuilder

' 119's main window laid out from the .resx entries of its panes: with a project and a test folder open, the file
' lists and the field definition pane's grids fill their places inside the window.
Public Class LayoutTests

    <Fact>
    Public Sub MainWindow_WithATestFolder_ShowsTheFileListsAndTheFieldGridsInsideTheWindow()
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), "Galtarix.ProjectBuilder.Tests-" & Guid.NewGuid().ToString("N"))
        Dim window As New frmMain()
        Try
            MainWindowTests.NothingShown(MainWindowTests.OpenMainWindow(window))
            FolderAndThresholdTests.NewProject(window, root)
            MainWindowTests.NothingShown(Answering(Sub() MainWindowTests.AddClass(window, "Invoice")))
            MainWindowTests.NothingShown(Answering(Sub() MainWindowTests.Click(window, "SaveProject")))
            Dim folder As String = IO.Path.Combine(root, "Documents")
            IO.Directory.CreateDirectory(folder)
            IO.File.WriteAllText(IO.Path.Combine(folder, "b.txt"), "Invoice number INV-4711")
            Dim chooseFolder As Action(Of Form) =
                Sub(dialog)
                    DirectCast(dialog, dlgGetFolder).cboFolder.Text = folder
                    dialog.DialogResult = DialogResult.OK
                End Sub
            Assert.Equal({"dlgGetFolder"}, Answering(Sub() MainWindowTests.Click(window, "Open Test Folder"), chooseFolder))
            MainWindowTests.NothingShown(Answering(Sub() ClickToolOf(window.utmMode, "ShowExtractionDesign")))

            ' The list of the test folder's documents fills most of the file lists pane; each grid of the field
            ' definitions (fields beside locators) is a usable area; all lie inside the window.
            Dim lists As Control = window.CtlFileLists
            Dim minimum As New Dictionary(Of Control, Drawing.Size) From {
                {window.CtlFileLists.BatchView, New Drawing.Size(lists.Width \ 2, lists.Height \ 2)},
                {window.CtlFieldDef.FieldGrid, New Drawing.Size(100, 100)},
                {window.CtlFieldDef.LocatorGrid, New Drawing.Size(100, 100)}}
            For Each shown In minimum
                Dim area As Drawing.Rectangle = window.RectangleToClient(shown.Key.RectangleToScreen(shown.Key.ClientRectangle))
                Assert.True(shown.Key.Visible AndAlso area.Width >= shown.Value.Width AndAlso area.Height >= shown.Value.Height AndAlso
                            window.ClientRectangle.Contains(area), shown.Key.Name & ": " & area.ToString())
            Next
        Finally
            MainWindowTests.CloseMainWindow(window)
            If IO.Directory.Exists(root) Then IO.Directory.Delete(root, True)
        End Try
    End Sub

End Class
