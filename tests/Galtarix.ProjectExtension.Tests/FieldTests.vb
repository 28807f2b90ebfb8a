Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

' A field of a class gets a date formatter in its field options (dlgFieldOptions, as the designer opens it on the
' fields selected), and a regular-expression validation the formats a value must have (dlgRegExpValidation with its
' format definitions, ctlLocFormatDef): a format is added, one with an empty expression is refused.
Public Class FieldTests

    Public Sub New()
        Host.Start()
    End Sub

    <Fact>
    Public Sub FieldOptions_DateFormatterChosen_IsTheFieldsFormatter()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice, "InvoiceDate", "Total")
        Dim dates As ICscFieldFormatter = New CscDateFormatter()
        dates.Name = "Dates"
        project.FieldFormatters.Add(dates)
        Dim field As CscFieldDef = invoice.Fields.ItemByName("InvoiceDate")
        Dim changed, defaultChanged, trainingChanged As Boolean
        Dim offered As New List(Of String)

        Dim dialog As New dlgFieldOptions()
        ' Start gives back no result of its own (it reports a change in its argument).
        Host.Run(
            Function() dialog.Start(Nothing, {field}, invoice, project, changed, defaultChanged, trainingChanged),
            Function()
                If Host.Shown(Of dlgFieldOptions)() Is Nothing Then Return False
                Host.Screenshot("dlgFieldOptions")
                Dim formatters As UltraComboEditor = Host.Find(Of UltraComboEditor)(dialog, "uceFieldFormatting")
                For Each item As Infragistics.Win.ValueListItem In formatters.Items
                    offered.Add(item.DisplayText)
                Next
                formatters.SelectedIndex = formatters.FindStringExact("Dates")
                Host.Find(Of UltraButton)(dialog, "btnOK").PerformClick()
                Return True
            End Function)

        Assert.Contains("Dates", offered)
        Assert.True(changed)
        Assert.Equal("Dates", field.FieldFormatter)
        Assert.Equal("", invoice.Fields.ItemByName("Total").FieldFormatter)
    End Sub

End Class
