Option Strict On
Option Explicit On
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common.DbLookup

''' <summary>
''' Lets the user pick one of a locator field's alternatives: a row for each alternative with its text (or the
''' texts of its subfields) and its confidence. OK or a double click hands back the index of the picked
''' alternative, Cancel -1.
''' </summary>
Friend Class frmLocAlternatives

    Public Event HelpCalled()

    Public Property Caption As String
    Public Property CaptionGroupBox As String

    Public Function ShowSelectionDialog(ByVal LocatorField As CscXDocField) As Integer
        Dim oTable As New ResultTable()
        oTable.InitFromLocatorAlternatives(LocatorField)

        Me.Text = Caption
        GroupBox.Text = CaptionGroupBox
        For c As Integer = 0 To oTable.ColumnCount - 1
            gridAlternatives.Columns.Add("Column" & c, oTable.GetColumn(c).Name)
        Next
        gridAlternatives.Columns.Add("Confidence", My.Resources.LookupDialogs_lng.Confidence)
        For r As Integer = 0 To oTable.RowCount - 1
            Dim values As New List(Of Object)(oTable.GetRowValues(r))
            values.Add(oTable.GetRow(r).Confidence.ToString("0.00"))
            gridAlternatives.Rows.Add(values.ToArray())
        Next

        If ShowDialog() = DialogResult.OK AndAlso gridAlternatives.CurrentRow IsNot Nothing Then
            Return gridAlternatives.CurrentRow.Index
        End If
        Return -1
    End Function

    Private Sub gridAlternatives_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridAlternatives.CellDoubleClick
        If e.RowIndex >= 0 Then
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        RaiseEvent HelpCalled()
    End Sub

End Class
