Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Galtarix.Memphis.TreeGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

' The older local fuzzy database dialog (dlgDatabaseSettings, built though nothing opens it): the database's fields and
' the first lines of its import file shown in the field list; a field's type switched with a click on its check box
' cell and a substitution pair added, both written to the database on OK.
Public Class DatabaseSettingsTests

    Public Sub New()
        Host.Start()
    End Sub

    <Fact>
    Public Sub FlatDatabase_FieldTypeAndSubstitutionPair_KeptOnOK()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "i37-db-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim importFile As String = IO.Path.Combine(folder, "Vendors.txt")
        IO.File.WriteAllLines(importFile, {"Name;City", "Acme;Springfield", "Globex;Shelbyville"})
        Dim database As CscDatabase = New CscDatabase()
        database.Name = "Vendors"
        database.ImportFilename = importFile
        database.DelimiterChars = ";"
        database.FirstLineIsCaption = True
        database.FieldCount = 2
        database.set_FieldName(0, "Name")
        database.set_FieldName(1, "City")
        database.set_FieldType(0, CscDatabaseFieldType.cscDatabaseSearchTextField)
        database.set_FieldType(1, CscDatabaseFieldType.cscDatabaseTextField)

        Dim shownRows As New List(Of String)
        Dim dialog As New dlgDatabaseSettings()
        Dim changed As Boolean = Host.Run(
            Function() dialog.ShowDatabaseSettings(Nothing, database),
            Function()
                If Host.Shown(Of dlgDatabaseSettings)() Is Nothing Then Return False
                Dim fields As AxMpsTreeGrid = Host.Find(Of AxMpsTreeGrid)(dialog, "MpsFieldList")
                For row As Integer = 0 To fields.ListCount - 1
                    shownRows.Add(fields.CellText(row, 0) & "|" & fields.CellText(row, 1))
                Next
                ' The check box cell of the second field (row 1 under the header, both rows as tall as the grid draws them).
                Dim rowHeight As Integer = Math.Max(fields.Font.Height, 16) + 4
                Host.Mouse(fields, "Down", CInt(fields.ColumnWidth(0)) + 5, rowHeight + rowHeight + rowHeight \ 2)
                Host.Find(Of UltraTextEditor)(dialog, "txtSearch").Text = "str."
                Host.Find(Of UltraTextEditor)(dialog, "txtReplace").Text = "street"
                Host.Find(Of UltraButton)(dialog, "btnAddSub").PerformClick()
                Host.Find(Of UltraButton)(dialog, "btnOK").PerformClick()
                Return True
            End Function)

        Assert.Equal({"Name|City", "|", "Acme|Springfield", "Globex|Shelbyville"}, shownRows.ToArray())
        Assert.True(changed)
        Assert.Equal(CscDatabaseFieldType.cscDatabaseSearchTextField, database.FieldType(0))
        Assert.Equal(CscDatabaseFieldType.cscDatabaseSearchTextField, database.FieldType(1))
        Assert.Equal("City", database.FieldName(1))
        Assert.Equal(1, database.SubstitutionPairCount)
    End Sub

End Class
