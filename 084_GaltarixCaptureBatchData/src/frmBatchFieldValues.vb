' A pick-list dialog for choosing one value for a named batch field from a list of strings
' supplied by the caller. The constructor fills the list box, and selection changes turn the
' Select button on or off. A double-click or an OK close goes through FormClosing, which copies
' the chosen full value or keeps the dialog open if nothing is selected. The caller reads
' BatchFieldValue after the dialog closes.
Imports Galtarix.Mailroom

Public Class frmBatchFieldValues

#Region " Member variables "
    ''' <summary>
    ''' Holds the full values. List box positions match these indexes because one item is added per
    ''' entry, in order.
    ''' </summary>
    Private m_srcFieldValuesList As List(Of String)
    ''' <summary>
    ''' Stays empty unless the form closes with OK and a selection.
    ''' </summary>
    Private m_batchFieldValue As String = String.Empty
#End Region

#Region " Client methods "
    Public Sub New(ByVal srcFieldValuesList As List(Of String), ByVal batchFieldName As String)

        MyBase.New()

        Logger.BatchLogger.LogDebug("frmBatchFieldValues", "CTOR", "Initialize batch field values", Logger.MethodStartEnd.Start, False)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_srcFieldValuesList = srcFieldValuesList
        Me.Text = String.Format(My.Resources.BatchFieldValuesDialogTitle, batchFieldName)
        ' Must run after InitializeComponent and after the list is assigned, because it reads
        ' both.
        FillBatchFieldValuesLb()

        Logger.BatchLogger.LogDebug("frmBatchFieldValues", "CTOR", "Initialize batch field values", Logger.MethodStartEnd.[End], False)

    End Sub

    Public ReadOnly Property BatchFieldValue() As String
        Get
            Return m_batchFieldValue
        End Get
    End Property

#End Region

#Region " Control event Procs "
    Private Sub frmBatchFieldValues_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Logger.BatchLogger.LogDebug("frmBatchFieldValues", "FormClosing", "Batch field values form closing", Logger.MethodStartEnd.None, False)

        If Me.DialogResult = DialogResult.OK Then

            If lstBoxBatchFieldValues.SelectedIndex > -1 Then
                SetFieldValue()
            Else
                ' Cancelling the close keeps the dialog open when OK is requested with nothing
                ' selected. Other results close without checks.
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub lstBoxBatchFieldValues_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstBoxBatchFieldValues.MouseDoubleClick
        Logger.BatchLogger.LogDebug("frmBatchFieldValues", "MouseDoubleClick", "Mouse double click on batch field values", Logger.MethodStartEnd.None, False)

        ' FormClosing still validates this close, so a double-click with no selected item leaves
        ' the form open.
        Me.DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub lstBoxBatchFieldValues_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBoxBatchFieldValues.SelectedIndexChanged
        Logger.BatchLogger.LogDebug("frmBatchFieldValues", "SelectedIndexChanged", "Selected index changed for batch field values", Logger.MethodStartEnd.None, False)

        SetSelectButtonStatus()
    End Sub

#End Region

#Region " Private methods "
    Private Sub FillBatchFieldValuesLb()
        Logger.BatchLogger.LogDebug("frmBatchFieldValues", "FillBatchFieldValuesLb", "Fill batch field values in listbox", Logger.MethodStartEnd.None, False)

        If m_srcFieldValuesList.Count > 0 Then

            For lbIndex As Integer = 0 To m_srcFieldValuesList.Count - 1
                Dim lbItemText As String = m_srcFieldValuesList(lbIndex)

                ' A 300-character value shows as its first 251 characters plus "...", which is 254
                ' characters. A value of exactly 254 characters is shown unchanged.
                If Len(lbItemText) > 254 Then 'Kv9 uses the Lb code
                    lbItemText = m_srcFieldValuesList(lbIndex).Substring(0, 251)
                    lbItemText &= "..."
                End If
                lstBoxBatchFieldValues.Items.Add(lbItemText)
            Next
        End If

        ' An empty source list adds no items and leaves the Select button disabled.
        SetSelectButtonStatus()
    End Sub

    Private Sub SetFieldValue()
        Logger.BatchLogger.LogDebug("frmBatchFieldValues", "SetFieldValue", "Set field value", Logger.MethodStartEnd.None, False)

        ' Reads from the source list by index, so a truncated display still returns the
        ' untruncated value.
        m_batchFieldValue = m_srcFieldValuesList.Item(lstBoxBatchFieldValues.SelectedIndex)
    End Sub

    Private Sub SetSelectButtonStatus()
        Logger.BatchLogger.LogDebug("frmBatchFieldValues", "SetSelectButtonStatus", "Set select button status", Logger.MethodStartEnd.None, False)

        btnSelect.Enabled = (lstBoxBatchFieldValues.SelectedItems.Count > 0)
    End Sub

#End Region

End Class
