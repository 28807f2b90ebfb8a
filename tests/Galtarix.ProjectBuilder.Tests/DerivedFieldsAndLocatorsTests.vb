Imports Galtarix.ProjectBuilder
Imports Infragistics.Win.UltraWinGrid

' The main window worked by hand (ByHandTests' project: the class Child below Invoice): what a class takes from the
' class above it, its fields and locators, is shown as derived, and is renamed only in the class that defines it.
Partial Public Class ByHandTests

    ''' <summary>A derived field's name edited in the class below: the engine's refusal is shown, and the field keeps the
    ''' name of the field that it stands for.</summary>
    <Fact>
    Public Sub DerivedFieldRenamed_IsRefusedWithTheEnginesMessage()
        Dim window As frmMain = Nothing
        Dim folder As String = OpenProject(window)
        Try
            Dim fieldDefinitions As ctlFieldDef = window.CtlFieldDef
            ChooseClass(window, "Child")
            Dim view As DataGridView = FieldsAndBenchmarkTests.View(fieldDefinitions.FieldGrid)
            fieldDefinitions.FieldGrid.Rows(0).Cells(0).Activate()
            Dim shown = Answering(Sub()
                                      fieldDefinitions.FieldGrid.PerformAction(UltraGridAction.EnterEditMode, False, False)
                                      view.EditingControl.Text = ""
                                      TypeAndEnter(view.EditingControl, "Renamed")
                                      view.CancelEdit()
                                      view.EndEdit()
                                  End Sub, DialogResult.OK)
            Assert.Equal({"The field InvoiceNumber is derived from the class Invoice: it can be renamed only there."}, shown)
            Assert.Equal("InvoiceNumber", window.Project.ClassByName("Child").Fields.Item(0).Name)
            Assert.Equal("InvoiceNumber", fieldDefinitions.FieldGrid.Rows(0).Cells(0).Text)
        Finally
            CloseAndDelete(window, folder)
        End Try
    End Sub

    ''' <summary>The invoice's locator assigned to its field: the class below lists the locator first, derived, defined in
    ''' the invoice class and of the inherited method, and its derived field names that locator.</summary>
    <Fact>
    Public Sub ChildClass_ListsItsParentsLocatorAsDerived_WhichItsDerivedFieldNames()
        Dim window As frmMain = Nothing
        Dim folder As String = OpenProject(window)
        Try
            Dim fieldDefinitions As ctlFieldDef = window.CtlFieldDef
            fieldDefinitions.FieldGrid.Rows(0).Activate()
            fieldDefinitions.LocatorGrid.Rows(0).Activate()
            MainWindowTests.NothingShown(Answering(Sub() ClickToolOf(fieldDefinitions.utmLocators, "Assign Locator")))
            ChooseClass(window, "Child")
            Assert.Equal({"Number", ctlFieldDef_lng.Inherited, "Invoice"}, {0, 1, 2}.Select(Function(i) fieldDefinitions.LocatorGrid.Rows(0).Cells(i).Text))
            Assert.True(window.Project.ClassByName("Child").Locators.Item(0).Derived)
            Assert.Equal("Number", fieldDefinitions.FieldGrid.Rows(0).Cells(2).Text)
        Finally
            CloseAndDelete(window, folder)
        End Try
    End Sub

End Class
