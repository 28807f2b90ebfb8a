' Edits the settings of an amount formatter in a modal dialog. The shared DisplayFormatterDlg
' creates the dialog and calls ShowFormatterDlg, which copies the formatter's values and currency
' list into the controls while m_bInitializing is set, so the change handlers do not count that
' filling as an edit. Only OK after at least one user edit writes the controls back through Save,
' and only that case returns True. TestFormat writes the on-screen values into the formatter,
' formats the sample input, then restores the stored values, so a test leaves the saved settings
' as they were.
#Region "Imports"
Imports Infragistics.Win

#End Region
Public Class dlgAmountFormatter
    ''' <summary>
    ''' Assigned from the ICscFieldFormatter argument, so the formatter passed in must really be a
    ''' CscAmountFormatter for that conversion to succeed.
    ''' </summary>
    Private m_oAmountFormatter As Cascade.Project.CscAmountFormatter
    ''' <summary>
    ''' Set while ShowFormatterDlg fills the controls; every change handler checks it before marking
    ''' the dialog modified.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Raised by any user edit, including adding or deleting a currency; ShowFormatterDlg calls
    ''' Save only when it is set.
    ''' </summary>
    Private m_bModified As Boolean = False
    Private HELP_CONTEXT_ID As Integer = 2002

    ''' <summary>
    ''' Appends the quoted formatter name to the title, for example a formatter named Total gives a
    ''' title ending in "Total" in quotes, and disposes the dialog once it closes.
    ''' </summary>
    Public Shared Function DisplayFormatterDlg(ByVal oFormatter As Cascade.Project.ICscFieldFormatter, ByVal oProject As Cascade.Project.CscProject, ByVal oParent As [Shared].WPF.Services.IMetaWindow) As Boolean
        Dim oDlg As New dlgAmountFormatter()
        oDlg.Text = oDlg.Text & " """ & oFormatter.Name & """"

        DisplayFormatterDlg = oDlg.ShowFormatterDlg(oFormatter, oProject, oParent)
        oDlg.Dispose()
    End Function

    Public Function ShowFormatterDlg(ByVal oFormatter As Cascade.Project.ICscFieldFormatter, ByVal oProject As Cascade.Project.CscProject, ByVal oParent As [Shared].WPF.Services.IMetaWindow) As Boolean


        m_bInitializing = True
        Dim nSel As Integer

        m_oAmountFormatter = oFormatter

        ' The item order LikeOS, Point, Comma must match the indexes 0 to 2 chosen below; Save
        ' reads the enum back from the selected item's DataValue.
        uceDecimalSymbol.Items.Add(Cascade.Project.CscAmountFormatType.LikeOS, dlgAmountFormatter_lng.LikeOS)
        uceDecimalSymbol.Items.Add(Cascade.Project.CscAmountFormatType.Point, ".")
        uceDecimalSymbol.Items.Add(Cascade.Project.CscAmountFormatType.Comma, ",")

        Select Case m_oAmountFormatter.AmountFormat
            Case Cascade.Project.CscAmountFormatType.LikeOS
                uceDecimalSymbol.SelectedIndex = 0
            Case Cascade.Project.CscAmountFormatType.Point
                uceDecimalSymbol.SelectedIndex = 1
            Case Cascade.Project.CscAmountFormatType.Comma
                uceDecimalSymbol.SelectedIndex = 2
        End Select

        ' Items are 0 to 4, so each index equals its number of decimal places: 2 places selects
        ' index 2, and Save writes SelectedIndex straight back as the count.
        For nSel = 0 To 4
            uceNoSymbolsAmounts.Items.Add(nSel)
        Next

        uceNoSymbolsAmounts.SelectedIndex = m_oAmountFormatter.NumberDecimalPlaces
        chkRequireDecimalPoint.Checked = m_oAmountFormatter.RequireDecimalPoint()
        chkAllow3DigitalPlaces.Checked = m_oAmountFormatter.Allow3DecimalPlaces()
        chkAllowNegativeAmounts.Checked = m_oAmountFormatter.AllowNegativeAmounts()
        chkAllowEmptyField.Checked = m_oAmountFormatter.AllowEmptyField()
        ' Called here explicitly because the checkbox handler skips the label update while
        ' initializing.
        Update3DPComment()
        InitializeCurrencies()

        ' Cleared before the dialog is shown so that the user's later edits set m_bModified.
        m_bInitializing = False
        oParent.SetOwnerForm(Me)
        If (Me.ShowDialog() = DialogResult.OK) Then
            If (m_bModified = True) Then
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
        m_oAmountFormatter.NumberDecimalPlaces() = uceNoSymbolsAmounts.SelectedIndex
        m_oAmountFormatter.AmountFormat() = uceDecimalSymbol.SelectedItem.DataValue()
        m_oAmountFormatter.RequireDecimalPoint() = chkRequireDecimalPoint.Checked
        m_oAmountFormatter.Allow3DecimalPlaces() = chkAllow3DigitalPlaces.Checked
        m_oAmountFormatter.AllowNegativeAmounts() = chkAllowNegativeAmounts.Checked
        m_oAmountFormatter.AllowEmptyField() = chkAllowEmptyField.Checked
        SaveCurrencies()

    End Sub

    Private Sub InitializeCurrencies()
        Dim i As Integer
        lbCurrencies.Items.Clear()

        Dim nCount As Integer = m_oAmountFormatter.CurrencyCount()
        For i = 0 To nCount - 1
            lbCurrencies.Items.Add(m_oAmountFormatter.Currency(i))
        Next i

        If nCount > 0 Then
            lbCurrencies.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the formatter's list from scratch in list-box order; duplicates entered by the user
    ''' are kept.
    ''' </summary>
    Private Sub SaveCurrencies()
        Dim i As Integer
        m_oAmountFormatter.ClearCurrencies()

        For i = 0 To lbCurrencies.Items.Count - 1
            m_oAmountFormatter.AddCurrency(lbCurrencies.Items.Item(i).ToString())
        Next i
    End Sub

    Private Sub btnFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormat.Click
        TestFormat()
    End Sub

    Private Sub TestFormat()
        Dim lsInput As String = ""
        Dim lsOutput As String = ""
        Dim lsError As String = ""
        Dim bSuccess As Boolean
        Dim i As Integer

        ' Writes the current dialog values into the formatter so the test uses what is on screen,
        ' even before OK is pressed, and puts the stored values back afterwards.
        Dim nOldPlaces As Integer = m_oAmountFormatter.NumberDecimalPlaces
        Dim eOldFormat As Cascade.Project.CscAmountFormatType = m_oAmountFormatter.AmountFormat
        Dim bOldRequire As Boolean = m_oAmountFormatter.RequireDecimalPoint()
        Dim bOld3DP As Boolean = m_oAmountFormatter.Allow3DecimalPlaces()
        Dim bOldNegative As Boolean = m_oAmountFormatter.AllowNegativeAmounts()
        Dim bOldEmpty As Boolean = m_oAmountFormatter.AllowEmptyField()
        ' Currencies are copied out as strings because Save clears and rebuilds the formatter's
        ' currency list.
        Dim oOldCurrencies As New System.Collections.Generic.List(Of String)
        For i = 0 To m_oAmountFormatter.CurrencyCount() - 1
            oOldCurrencies.Add(m_oAmountFormatter.Currency(i).ToString())
        Next i
        Save()
        ' The Finally block puts the old values back even if FormatFieldText throws.
        Try
            lsInput = Me.txtInput.Text
            bSuccess = m_oAmountFormatter.FormatFieldText(lsInput, lsOutput, lsError)
        Finally
            m_oAmountFormatter.NumberDecimalPlaces() = nOldPlaces
            m_oAmountFormatter.AmountFormat() = eOldFormat
            m_oAmountFormatter.RequireDecimalPoint() = bOldRequire
            m_oAmountFormatter.Allow3DecimalPlaces() = bOld3DP
            m_oAmountFormatter.AllowNegativeAmounts() = bOldNegative
            m_oAmountFormatter.AllowEmptyField() = bOldEmpty
            m_oAmountFormatter.ClearCurrencies()
            For i = 0 To oOldCurrencies.Count - 1
                m_oAmountFormatter.AddCurrency(oOldCurrencies(i))
            Next i
        End Try
        ' The output and error text come from the test run but are shown only after the stored
        ' values are back in place.
        Me.txtOutput.Text = lsOutput
        Me.lblErrMessage.Text = lsError
        ' An empty error string clears the ErrorProvider icon; on failure the icon sits at the
        ' label's top left and shows the error message.
        If (bSuccess = True) Then
            Me.ErrorProvider1.SetError(Me.lblErrMessage, "")
        Else
            Me.ErrorProvider1.SetIconAlignment(Me.lblErrMessage, ErrorIconAlignment.TopLeft)
            Me.ErrorProvider1.SetError(Me.lblErrMessage, lsError)
        End If
    End Sub

    Private Sub uceDecimalSymbol_ValueChanged(sender As Object, e As EventArgs) Handles uceDecimalSymbol.ValueChanged
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    Private Sub uceNoSymbolsAmounts_ValueChanged(sender As Object, e As EventArgs) Handles uceNoSymbolsAmounts.ValueChanged
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    Private Sub chkRequireDecimalPoint_CheckedChanged(sender As Object, e As EventArgs) Handles chkRequireDecimalPoint.CheckedChanged
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Only this handler refreshes the 3-decimal sample label, and only for user changes.
    ''' </summary>
    Private Sub chkAllow3DigitalPlaces_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllow3DigitalPlaces.CheckedChanged
        If (m_bInitializing = False) Then
            m_bModified = True

            Update3DPComment()
        End If

    End Sub

    Private Sub chkAllowNegativeAmounts_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowNegativeAmounts.CheckedChanged
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    Private Sub chkAllowEmptyField_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowEmptyField.CheckedChanged
        If (m_bInitializing = False) Then
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Shows a sample of how the input 1.000 or 1,000 is read under the current 3-decimal-places
    ''' setting.
    ''' </summary>
    Private Sub Update3DPComment()
        If (Me.chkAllow3DigitalPlaces.Checked) Then
            Me.lbl3DPComment.Text = "1.000 -> 1.00"
        Else
            Me.lbl3DPComment.Text = "1,000 -> 1,000.00"
        End If
    End Sub

    ''' <summary>
    ''' F1 on the form and the Help button both go through InternalShowHelp, so they open the same
    ''' help context.
    ''' </summary>
    Private Sub dlgAmountFormatter_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.F1) Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub txtInput_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInput.KeyPress
        ' Enter in the input box runs the same test as the Format button and keeps focus in the
        ' box for the next try.
        If e.KeyChar = Microsoft.VisualBasic.vbCr Then
            TestFormat()
            Me.txtInput.Focus()
        End If
    End Sub

    Private Sub btnAddCurrency_Click(sender As Object, e As EventArgs) Handles btnAddCurrency.Click
        Dim sCurrency As String

        sCurrency = [Shared].InputDialog.InputBox(dlgAmountFormatter_lng.NewCurrency, dlgAmountFormatter_lng.TitleNewCurrency, "")
        ' A cancelled or empty input is ignored; names are not checked for duplicates.
        If Len(sCurrency) > 0 Then
            lbCurrencies.Items.Add(sCurrency)
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' After deleting, the previous item is selected, or the new first item if index 0 was removed:
    ''' deleting index 3 selects 2. When the list becomes empty, nothing is selected.
    ''' </summary>
    Private Sub btnDeleteCurrency_Click(sender As Object, e As EventArgs) Handles btnDeleteCurrency.Click
        Dim nIndex As Integer

        If (lbCurrencies.SelectedIndex >= 0) Then
            nIndex = lbCurrencies.SelectedIndex
            lbCurrencies.Items.RemoveAt(lbCurrencies.SelectedIndex)
            If (nIndex > 0) Then
                nIndex = nIndex - 1
            End If
            If (lbCurrencies.Items.Count > 0) Then
                lbCurrencies.SelectedIndex = nIndex
            End If
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the Delete button enabled only while an item is selected, so btnDeleteCurrency_Click
    ''' normally has a valid index.
    ''' </summary>
    Private Sub lbCurrencies_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbCurrencies.SelectedIndexChanged
        If (Not lbCurrencies.SelectedItem Is Nothing) Then
            btnDeleteCurrency.Enabled = True
        Else
            btnDeleteCurrency.Enabled = False
        End If
    End Sub

End Class
