' Shows a pick list of a batch field's source values and returns the one the user chooses. Long
' values are shortened for display only, and items are added in source order. On an OK close, the
' selected index maps back into the source list, so BatchFieldValue gets the full text. An OK
' close with nothing selected is cancelled, so the dialog stays open.
Imports System.Windows.Forms

Public Class frmBatchFieldValues
    Private ReadOnly _srcFieldValuesList As List(Of String)
    Private _batchFieldValue As String = String.Empty

    Public Sub New(srcFieldValuesList As List(Of String), batchFieldName As String)
        InitializeComponent()
        _srcFieldValuesList = srcFieldValuesList
        Text = String.Format(Resources_lng.BatchFieldValuesDialogTitle, batchFieldName)
        FillBatchFieldValuesLb()
    End Sub

    Public ReadOnly Property BatchFieldValue As String
        Get
            Return _batchFieldValue
        End Get
    End Property

    Private Sub frmBatchFieldValues_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only an OK close stores a value; any other close leaves BatchFieldValue empty.
        If DialogResult = DialogResult.OK Then
            If lstBoxBatchFieldValues.SelectedIndex > -1 Then
                SetFieldValue()
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub lstBoxBatchFieldValues_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstBoxBatchFieldValues.MouseDoubleClick
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub lstBoxBatchFieldValues_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstBoxBatchFieldValues.SelectedIndexChanged
        SetSelectButtonStatus()
    End Sub

    Private Sub FillBatchFieldValuesLb()
        If _srcFieldValuesList.Count > 0 Then
            For i As Integer = 0 To _srcFieldValuesList.Count - 1
                Dim value As String = _srcFieldValuesList(i)

                ' A 300-character value is shown as its first 251 characters plus "...", 254 in
                ' all.
                If value.Length > 254 Then
                    value = _srcFieldValuesList(i).Substring(0, 251)
                    value += "..."
                End If
                lstBoxBatchFieldValues.Items.Add(value)
            Next
        End If

        ' Also runs when the list is empty, so Select starts disabled.
        SetSelectButtonStatus()
    End Sub

    Private Sub SetFieldValue()
        ' Reads the source list, not the list box, so truncated items still return their full
        ' text.
        _batchFieldValue = _srcFieldValuesList(lstBoxBatchFieldValues.SelectedIndex)
    End Sub

    Private Sub SetSelectButtonStatus()
        btnSelect.Enabled = lstBoxBatchFieldValues.SelectedItems.Count > 0
    End Sub
End Class
