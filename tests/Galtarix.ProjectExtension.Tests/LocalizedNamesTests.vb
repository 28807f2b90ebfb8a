Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.UltraWinGrid

' The names of a menu entry and of a global column by language (dlgGlobalMenuSettings, dlgGlobalColumnSettings): a
' language picked from a row's list is the language of that row's name when the dialog is closed with OK. The
' project's languages added on the Localization page (ctlLocalization) are listed there after the project is saved
' and opened again; a language whose deletion is cancelled stays listed.
Public Class LocalizedNamesTests

    Public Sub New()
        Host.Start()
    End Sub

    ''' <summary>The user opens the language list of the row, picks the language (Mono's open list takes the entry that
    ''' the keys reach), closes the list and clicks OK.</summary>
    Private Shared Function PickingLanguage(ByVal row As Integer, ByVal language As String) As Func(Of Boolean)
        Return Function()
                   Dim dialog As Form = Host.TopFormOtherThan()
                   If dialog Is Nothing Then Return False
                   Dim grid = Host.Find(Of UltraGrid)(dialog, "Grid")
                   grid.Rows(row).Cells(0).DroppedDown = True
                   Dim list = DirectCast(DirectCast(grid.Controls(0), DataGridView).EditingControl, ComboBox)
                   list.SelectedIndex = list.Items.IndexOf(language)
                   list.DroppedDown = False
                   Host.Find(Of Infragistics.Win.Misc.UltraButton)(dialog, "btnOK").PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub MenuSettings_ALanguagePickedForAName_IsKept()
        Dim names As New List(Of Galtarix.Shared.Localization) From {
            New Galtarix.Shared.Localization() With {.Language = "en-US", .Name = "File"},
            New Galtarix.Shared.Localization() With {.Language = "de-DE", .Name = "Datei"}}
        Dim dialog As New dlgGlobalMenuSettings()
        Host.Run(Function() dialog.Start(Nothing, names, dlgGlobalMenuSettings.ItemType.menu), PickingLanguage(1, "English (United Kingdom)"))

        Assert.Equal({"en-US/File", "en-GB/Datei"}, dialog.LocalizationItemsList.Select(Function(l) l.Language & "/" & l.Name).ToArray())
    End Sub

    <Fact>
    Public Sub ColumnSettings_ALanguagePickedForAName_IsKept()
        Dim invoice As CscClass = Nothing
        Dim column As CscGlobalColumn = Host.ProjectWithFields(invoice).GlobalColumns.Create()
        column.LocalizableNames.Add(New CscLocalizableNameClass() With {.LanguageID = "en-US", .Name = "Total"})
        column.LocalizableNames.Add(New CscLocalizableNameClass() With {.LanguageID = "de-DE", .Name = "Summe"})
        Host.Run(Function() New dlgGlobalColumnSettings().Start(Nothing, column), PickingLanguage(1, "English (United Kingdom)"))

        Dim names As CscLocalizableNames = column.LocalizableNames
        Assert.Equal({"en-US/Total", "en-GB/Summe"}, Enumerable.Range(0, names.Count).Select(Function(i) names.ItemByIndex(i).LanguageID & "/" & names.ItemByIndex(i).Name).ToArray())
    End Sub

    ''' <summary>The user clicks Add, picks the language in the new row's list and leaves the cell.</summary>
    Private Shared Function AddingLanguage(ByVal row As Integer, ByVal language As String) As Func(Of ctlLocalization, Form, Boolean)
        Return Function(page, settings)
                   Dim grid = Host.Find(Of UltraGrid)(page, "gridProjectLanguages")
                   Host.Find(Of Button)(page, "btnAdd").PerformClick()
                   grid.Rows(row).Cells(0).DroppedDown = True
                   Dim list = DirectCast(DirectCast(grid.Controls(0), DataGridView).EditingControl, ComboBox)
                   list.SelectedIndex = list.Items.IndexOf(language)
                   list.DroppedDown = False
                   grid.PerformAction(UltraGridAction.ExitEditMode)
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub LocalizationPage_TwoLanguagesAdded_AreListedAfterTheProjectIsOpenedAgain()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice)
        Host.OnPage(Of ctlLocalization)(project, AddingLanguage(0, "Oromo"), AddingLanguage(1, "Pashto"),
            Function(page, settings)
                settings.DialogResult = DialogResult.OK
                Return True
            End Function)

        Dim listed As String() = Nothing
        Host.OnPage(Of ctlLocalization)(Host.Reopened(project),
            Function(page, settings)
                listed = Host.Find(Of UltraGrid)(page, "gridProjectLanguages").Rows.Cast(Of UltraGridRow)().Select(Function(r) r.Cells(0).Text & "/" & r.Cells(1).Text).ToArray()
                settings.DialogResult = DialogResult.Cancel
                Return True
            End Function)
        Assert.Equal({"Oromo/om", "Pashto/ps"}, listed)
    End Sub

    <Fact>
    Public Sub LocalizationPage_DeletionCancelled_LanguageStaysListed()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice)
        Dim listed As String() = Nothing
        Host.OnPage(Of ctlLocalization)(project, AddingLanguage(0, "Oromo"),
            Function(page, settings)
                Host.Later(page, Sub() Host.Find(Of UltraGrid)(page, "gridProjectLanguages").Rows(0).Delete())
                Return True
            End Function,
            Function(page, settings)
                ' Asked whether to delete the language, the user cancels.
                Dim question As Form = Host.TopFormOtherThan(settings)
                If question Is Nothing Then Return False
                question.DialogResult = DialogResult.Cancel
                Return True
            End Function,
            Function(page, settings)
                If Host.TopFormOtherThan(settings) IsNot Nothing Then Return False
                listed = Host.Find(Of UltraGrid)(page, "gridProjectLanguages").Rows.Cast(Of UltraGridRow)().Select(Function(r) r.Cells(0).Text & "/" & r.Cells(1).Text).ToArray()
                settings.DialogResult = DialogResult.Cancel
                Return True
            End Function)
        Assert.Equal({"Oromo/om"}, listed)
    End Sub

End Class
