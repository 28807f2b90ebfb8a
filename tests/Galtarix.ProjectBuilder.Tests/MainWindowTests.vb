Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder

' The main window behind the start's checks, made as the start makes it (with the product object), and the locator
' dialogs that its field definitions open.
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindow_WithTheProduct_OpensWithItsExplorerBarTreesAndViews()
        Product()
        Dim shown As List(Of String) = Nothing
        Using window As New frmMain()
            shown = Answering(Sub()
                                  window.Show()
                                  Application.DoEvents()
                              End Sub)
            Assert.True(window.Visible)
            Assert.Equal({"Project", "Invoice", "Templates"}, window.UltraExplorerBar1.Groups.Select(Function(g) g.Key).ToArray())
            Assert.True(window.ClassTree.Visible)
            Assert.True(window.CtlFileLists.Visible)
            window.Close()
        End Using
        Assert.Empty(shown)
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
        Using fieldDefinitions As New ctlFieldDef()
            fieldDefinitions.SetProject(project)
            fieldDefinitions.SetClass(invoice)
            fieldDefinitions.SetViewer(New frmDocView())
            fieldDefinitions.DisplayLocatorDialog("InvoiceNumber")
            Dim dialog = Application.OpenForms.OfType(Of Galtarix.Locator.Format.dlgLocFormat)().Single()
            Assert.True(dialog.Visible)
            fieldDefinitions.HideCurrentPropDlg()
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

End Class
