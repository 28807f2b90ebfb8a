' A modal dialog for editing a percentage formatter's decimal symbol, number of decimal places and
' empty-field flag. The shared entry point creates the form, titles it after the formatter, shows
' it and disposes it. ShowFormatterDlg loads the formatter's settings into the controls, shows the
' form modally and writes the settings back only when the user confirms a change. The change
' handlers mark the dialog modified only after loading has finished. TestFormat formats a sample
' with the current selections and then puts the formatter's own settings back.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Extensions

Public Class dlgPercentageFormatter
    Private m_oPercentageFormatter As CscPercentageFormatter
    Private m_bInitializing As Boolean = False
    Private m_bModified As Boolean = False
    ''' <summary>
    ''' Context id passed to modMain.ShowHelp by both F1 and the Help button.
    ''' </summary>
    Private HELP_CONTEXT_ID As Integer = 2003

    Public Shared Function DisplayFormatterDlg(ByVal oFormatter As ICscFieldFormatter, _
                                               ByVal oProject As CscProject, _
                                               ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow) As Boolean
        Dim oDlgFormatter As dlgPercentageFormatter = New dlgPercentageFormatter()
        oDlgFormatter.Text = ProjectExt.PropertyDlgCaption(oDlgFormatter.Text, oFormatter.Name)

        ' True only when the user pressed OK after changing something, so callers can tell whether
        ' the formatter was altered.
        DisplayFormatterDlg = oDlgFormatter.ShowFormatterDlg(oFormatter, oProject, oParent)

        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        oDlgFormatter.Dispose()
    End Function

    Public Function ShowFormatterDlg(ByVal oFormatter As ICscFieldFormatter, _
                                     ByVal oProject As CscProject, _
                                     ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow) As Boolean


        Dim iSymbol As Integer

        ' Filling and selecting the controls below raises their change events; this flag keeps
        ' those handlers from marking the dialog modified.
        m_bInitializing = True

        m_oPercentageFormatter = CType(oFormatter, CscPercentageFormatter)

        'Add the symbols to the dropdown
        uceDecimalSymbol.Items.Add(CscAmountFormatType.LikeOS, dlgPercentageFormatter_lng.LikeOS)
        uceDecimalSymbol.Items.Add(CscAmountFormatType.Period, ".")
        uceDecimalSymbol.Items.Add(CscAmountFormatType.Comma, ",")

        'Pick the appropriate symbol.
        Select Case m_oPercentageFormatter.PercentageFormat
            Case CscAmountFormatType.LikeOS
                uceDecimalSymbol.SelectedIndex = 0
            Case CscAmountFormatType.Period
                uceDecimalSymbol.SelectedIndex = 1
            Case CscAmountFormatType.Comma
                uceDecimalSymbol.SelectedIndex = 2
        End Select

        'Add the number of digits.
        For iSymbol = 0 To 4
            uceNoSymbolsAmounts.Items.Add(iSymbol)
        Next

        ' The item index equals its digit count because items 0 to 4 are added in order, e.g. 2
        ' decimal places selects index 2, shown as "2". The stored value must lie within 0 to 4 to
        ' match an item.
        uceNoSymbolsAmounts.SelectedIndex = m_oPercentageFormatter.NumberDecimalPlaces

        chkAllowEmptyField.Checked = m_oPercentageFormatter.AllowEmptyField

        m_bInitializing = False
        oParent.SetOwnerForm(Me)

        If Me.ShowDialog() = DialogResult.OK Then
            ' OK with no change returns False and writes nothing back.
            If m_bModified Then
                Save()
                ShowFormatterDlg = True
            Else
                ShowFormatterDlg = False
            End If
        Else
            ShowFormatterDlg = False
        End If

    End Function
    Public Sub Save()
        ' Save the formatting parameters.
        m_oPercentageFormatter.NumberDecimalPlaces = uceNoSymbolsAmounts.SelectedIndex()
        ' DataValue is the CscAmountFormatType key given to Items.Add above.
        m_oPercentageFormatter.PercentageFormat = uceDecimalSymbol.SelectedItem.DataValue
        m_oPercentageFormatter.AllowEmptyField = chkAllowEmptyField.Checked
    End Sub

    Private Sub btnFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormat.Click
        TestFormat()
    End Sub
    Private Sub TestFormat()
        Dim sText As String
        Dim sFormattedString As String = Nothing
        Dim sErrMsg As String = Nothing
        ' Snapshot of the formatter's settings before Save overwrites them for the sample.
        Dim iOldDecimalPlaces As Integer = m_oPercentageFormatter.NumberDecimalPlaces
        Dim eOldFormat As CscAmountFormatType = m_oPercentageFormatter.PercentageFormat
        Dim bOldAllowEmpty As Boolean = m_oPercentageFormatter.AllowEmptyField
        Dim bFormatted As Boolean

        ' This writes the current selections into the formatter for the duration of the sample,
        ' so it is formatted with them; the previous settings are put back afterwards.
        Save()

        sText = txtInput.Text
        Try
            bFormatted = m_oPercentageFormatter.FormatFieldText(sText, sFormattedString, sErrMsg)
        Finally
            m_oPercentageFormatter.NumberDecimalPlaces = iOldDecimalPlaces
            m_oPercentageFormatter.PercentageFormat = eOldFormat
            m_oPercentageFormatter.AllowEmptyField = bOldAllowEmpty
        End Try
        If bFormatted Then
            txtOutput.Text = sFormattedString
            lblErrMessage.Text = sErrMsg
            ' An empty message clears any error icon left by an earlier failed test.
            ErrorProvider1.SetError(lblErrMessage, "")
        Else
            ' On failure the output box still shows whatever the formatter returned, and the
            ' message is attached to the error icon.
            txtOutput.Text = sFormattedString
            lblErrMessage.Text = sErrMsg
            ErrorProvider1.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)
            ErrorProvider1.SetError(lblErrMessage, sErrMsg)
        End If
    End Sub

    Private Sub uceDecimalSymbol_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uceDecimalSymbol.ValueChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub uceNoSymbolsAmounts_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uceNoSymbolsAmounts.ValueChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub dlgPercentageFormatter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then InternalShowHelp()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub
    Private Sub txtInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        ' Enter in the input box runs the same test as the Format button and returns focus to the
        ' input.
        If e.KeyChar = Chr(13) Then
            TestFormat()
            txtInput.Focus()
        End If
    End Sub


    Private Sub chkAllowEmptyField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowEmptyField.CheckedChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub
End Class
