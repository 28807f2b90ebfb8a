Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

' A dictionary's settings (dlgDictionarySettings, as the dictionaries page opens it on the dictionary chosen): the
' words of its import file are shown, and a setting changed is kept in the dictionary.
Public Class DictionaryTests

    Public Sub New()
        Host.Start()
    End Sub

    ' The dialog reads the dictionary's ImportFilename, Credentials, AdditionalDelimiterChars, RemoveChars, IgnoreCase
    ' and AutoUpdate, which the wrapper does not declare yet (issue 32); with them declared and served (Credentials a
    ' sub-object made on first use) this test passes.
    <Fact>
    Public Sub DictionarySettings_IgnoreCaseChecked_IsKept()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice)
        Dim words As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(words, {"Invoice", "Rechnung"})
        Dim dictionary As CscDictionary = New CscDictionaryClass()
        dictionary.Name = "Keywords"
        dictionary.ImportFilename = words
        project.Dictionaries.Add(dictionary)
        Dim dialog As New dlgDictionarySettings()
        Dim shown As New List(Of String)

        Dim changed As Boolean = Host.Run(
            Function() dialog.ShowDictionarySettings(Nothing, dictionary),
            Function()
                If Host.Shown(Of dlgDictionarySettings)() Is Nothing Then Return False
                Host.Screenshot("dlgDictionarySettings")
                Dim list As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid = Host.Find(Of Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)(dialog, "MpsWordList")
                For row As Integer = 0 To list.ListCount - 1
                    shown.Add(list.CellText(row, 0))
                Next
                Host.Find(Of UltraCheckEditor)(dialog, "chkConvToLCase").Checked = True
                Host.Find(Of UltraButton)(dialog, "btnOK").PerformClick()
                Return True
            End Function)

        IO.File.Delete(words)
        Assert.Equal({"Invoice", "Rechnung"}, shown)
        Assert.True(changed)
        Assert.True(dictionary.IgnoreCase)
        Assert.Equal(words, dictionary.ImportFilename)
    End Sub

End Class
