Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

' A date formatter of the project, its settings dialog opened as the formatting page opens it (dlgDateFormatter on the
' formatter): what the user sets is the formatter's after OK, and after the project is saved and opened again.
Public Class DateFormatterTests

    Public Sub New()
        Host.Start()
    End Sub

    <Fact>
    Public Sub DateFormatter_SettingsChanged_AreKeptWithTheSavedProject()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice, "InvoiceDate")
        Dim dates As ICscFieldFormatter = New CscDateFormatter()
        dates.Name = "Dates"
        project.FieldFormatters.Add(dates)
        Dim shownYears As Decimal() = Nothing

        Dim saved As Boolean = Host.Run(
            Function() dlgDateFormatter.DisplayFormatterDlg(project.FieldFormatters.ItemByName("Dates"), project, New Galtarix.Shared.WPF.Dialogs.MetaWindowWinForms(Nothing)),
            Function()
                Dim dialog = Host.Shown(Of dlgDateFormatter)()
                If dialog Is Nothing Then Return False
                shownYears = {Host.Find(Of NumericUpDown)(dialog, "nudMinYear").Value, Host.Find(Of NumericUpDown)(dialog, "nudMaxYear").Value}
                Host.Find(Of UltraComboEditor)(dialog, "uceDateFormat").SelectedIndex = 2
                Host.Find(Of NumericUpDown)(dialog, "nudMinYear").Value = 1950
                Host.Find(Of UltraCheckEditor)(dialog, "uceAllowEmptyField").Checked = True
                ' An ambiguous format chosen from the available ones and inserted.
                Host.Find(Of ListBox)(dialog, "lstAvailableFormats").SelectedIndex = 0
                Host.Find(Of UltraButton)(dialog, "btnInsert").PerformClick()
                Host.Find(Of UltraButton)(dialog, "btnOK").PerformClick()
                Return True
            End Function)

        Assert.True(saved)
        ' A new date formatter's years, as the dialog showed them.
        Assert.Equal({1900D, 2100D}, shownYears)
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "Galtarix.ProjectExtension.Tests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Try
            project.Save(IO.Path.Combine(folder, "Dates.fpr"))
            Dim reopened As CscProject = New CscProjectClass()
            reopened.Load(IO.Path.Combine(folder, "Dates.fpr"))
            Dim kept = DirectCast(reopened.FieldFormatters.ItemByName("Dates"), CscDateFormatter)
            Assert.Equal("DateFormatter", kept.TypeName)
            Assert.Equal(CscDateFormatType.YYYYMMDD, kept.DateFormatType)
            Assert.Equal(1950, kept.MinAcceptableYear)
            Assert.True(kept.AllowEmptyField)
            Assert.Equal(1, kept.AmbiguousDateFormatCount)
            Assert.Equal(CscAmbiguousDateFormats.as_YYYY_MM_DD, kept.AmbiguousDateFormat(0))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
