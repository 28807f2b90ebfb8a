Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.TableLoc

' The table locator dialog loaded by the names the project extension's loader uses (ctlField.LoadLocatorDialog: the assembly
' "Galtarix.Locator.Table" and its type "dlgLocTable" by name), started on a class's table locator as the designer
' starts a locator dialog; the mode chosen on its settings tab is kept in the locator.
Public Class TableLocatorTests

    Public Sub New()
        Host.Start()
    End Sub

    <Fact>
    Public Sub TableLocatorDialog_LoadedByName_ModeChosenIsKeptInTheLocator()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice, "Positions")
        Dim added As New CscLocatorDefClass()
        added.Name = "TL"
        invoice.Locators.Add(added)
        Dim locator As CscLocatorDef = invoice.Locators.ItemByName("TL")
        Dim table As New CscTableLocatorClass()
        locator.AssignLocatorMethod(table)
        ' A project in the designer has its file (the knowledge bases lie beside it).
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "i15a-tl-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        project.Save(IO.Path.Combine(folder, "Project.fpr"))

        Dim dialogType As Type = Reflection.Assembly.Load("Galtarix.Locator.Table").GetType("Galtarix.Locator.Table.dlgLocTable")
        Dim dialog = DirectCast(Activator.CreateInstance(dialogType), Galtarix.Locator.Table.dlgLocTable)
        DirectCast(dialog, Galtarix.Locator.ILocatorDialog).Start(project, invoice, New List(Of String)(), locator, Nothing, Nothing)
        Assert.True(dialog.Visible)
        Dim semiAutomatic As RadioButton = Host.Find(Of RadioButton)(dialog, "optSemiAutomatic")
        Assert.True(Host.Find(Of RadioButton)(dialog, "optManual").Checked)

        semiAutomatic.Checked = True
        dialog.Close()

        Assert.Equal(CscTableMode.eSemiAutomatic, DirectCast(locator.LocatorMethod, CscTableLocator).TableDefSettings.Mode)
    End Sub

    ''' <summary>The master item page cleared, as the table locator dialog clears it when the item is deselected in the
    ''' table view, keeps the item's "many comments" setting.</summary>
    <Fact>
    Public Sub MasterItemPage_Cleared_KeepsTheItemsManyCommentsSetting()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice, "Positions")
        Dim table As New CscTableLocatorClass()
        Dim item As Galtarix.Cascade.XDoc.CscXDocTableLineItemTemplate = New Galtarix.Cascade.XDoc.CscXDocTableLineItemTemplateClass()
        table.TableDefSettings.DesignTable.MasterItem = item
        item.Width = 400
        item.Height = 60
        item.ManyComments = True
        Using page As New Galtarix.Locator.Table.ctlMasterItem()
            page.SetProject(project)
            page.SetClass(invoice)
            page.Init(table, item)
            Assert.True(Host.Find(Of Infragistics.Win.UltraWinEditors.UltraCheckEditor)(page, "chkManyComments").Checked)
            page.Clear()
        End Using
        Assert.True(CBool(item.ManyComments))
    End Sub

End Class
