' Edits a number formatter's settings in a modal dialog: allowed and not-allowed delimiters,
' maximum prefix length, and minimum and maximum number length. The shared entry point builds the
' dialog, sets its caption, shows it and disposes it. The controls are filled from the formatter
' while an initializing flag is set, so the change handlers don't mark the dialog as modified
' during loading. Values are written back only when the dialog closes with OK after a real edit.
' The test button, or Enter in the input box, runs the formatter on sample text using the unsaved
' values and then restores the old settings.
Imports Galtarix.Shared.WPF.Services
Imports Galtarix.Cascade.Project
Public Class dlgNumberFormatter
    Private m_oNumberFormatter As CscNumberFormatter
    ''' <summary>
    ''' Set while the controls are filled from the formatter, so their ValueChanged events during
    ''' loading don't count as user edits.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Set by any change handler once loading is done; ShowFormatterDlg saves only when this is
    ''' true.
    ''' </summary>
    Private m_bModified As Boolean = False
    Private HELP_CONTEXT_ID As Integer = 2005

    ''' <summary>
    ''' Returns True only when the user confirmed with OK and had changed at least one field; the
    ''' dialog is disposed in both cases.
    ''' </summary>
    Public Shared Function DisplayFormatterDlg(ByVal oFormatter As ICscFieldFormatter, ByVal oProject As CscProject, ByVal oParent As IMetaWindow) As Boolean
        Dim oDlg As New dlgNumberFormatter()
        Dim bCreated As Boolean

        oDlg.Text = ProjectExt.PropertyDlgCaption(oDlg.Text, oFormatter.Name)

        bCreated = oDlg.ShowFormatterDlg(oFormatter, oProject, oParent)
        oDlg.Dispose()
        Return bCreated
    End Function

    Public Function ShowFormatterDlg(ByVal oFormatter As ICscFieldFormatter, ByVal oProject As CscProject, ByVal oParent As IMetaWindow) As Boolean

        m_bInitializing = True

        ' A formatter that isn't a CscNumberFormatter makes CType throw InvalidCastException here;
        ' every later read and write goes through the ICscNumberFormatter interface on this same
        ' object.
        m_oNumberFormatter = CType(oFormatter, CscNumberFormatter)

        txtAllowedDelimiter.Text = CType(m_oNumberFormatter, ICscNumberFormatter).AllowedDelimiter
        txtNotAllowedDelimiter.Text = CType(m_oNumberFormatter, ICscNumberFormatter).NotAllowedDelimiter
        nudMaxPrefixLen.Value = CType(m_oNumberFormatter, ICscNumberFormatter).MaxPrefixLength
        nudMinNumberLen.Value = CType(m_oNumberFormatter, ICscNumberFormatter).MinRequiredNumberLen
        nudMaxNumberLen.Value = CType(m_oNumberFormatter, ICscNumberFormatter).MaxAllowedNumberLen

        m_bInitializing = False

        ' Associate the parent of the Meta Window to this dialog
        oParent.SetOwnerForm(Me)
        ' Closing with OK without editing any field leaves the formatter untouched and returns
        ' False.
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso m_bModified Then
            Save()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Copies all five control values into the formatter, converting the NumericUpDown decimals
    ''' with CInt. TestFormat also calls this to apply the values only for the length of one test.
    ''' </summary>
    Public Sub Save()
        CType(m_oNumberFormatter, ICscNumberFormatter).AllowedDelimiter = txtAllowedDelimiter.Text
        CType(m_oNumberFormatter, ICscNumberFormatter).NotAllowedDelimiter = txtNotAllowedDelimiter.Text
        CType(m_oNumberFormatter, ICscNumberFormatter).MaxAllowedNumberLen = CInt(nudMaxNumberLen.Value)
        CType(m_oNumberFormatter, ICscNumberFormatter).MinRequiredNumberLen = CInt(nudMinNumberLen.Value)
        CType(m_oNumberFormatter, ICscNumberFormatter).MaxPrefixLength = CInt(nudMaxPrefixLen.Value)
    End Sub

    Private Sub btnFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormat.Click
        TestFormat()
    End Sub

    Private Sub TestFormat()

        Dim sFieldText As String
        Dim sTestResult As String = Nothing
        Dim sErrorMessage As String = Nothing
        Dim bValid As Boolean

        ' Snapshot of the current settings, so the test can run with the dialog's unsaved values
        ' and then put the formatter back as it was.
        Dim oNumFmt As ICscNumberFormatter = CType(m_oNumberFormatter, ICscNumberFormatter)
        Dim sOldAllowed As String = oNumFmt.AllowedDelimiter
        Dim sOldNotAllowed As String = oNumFmt.NotAllowedDelimiter
        Dim iOldMaxNumberLen As Integer = oNumFmt.MaxAllowedNumberLen
        Dim iOldMinNumberLen As Integer = oNumFmt.MinRequiredNumberLen
        Dim iOldMaxPrefixLen As Integer = oNumFmt.MaxPrefixLength

        Save()

        sFieldText = txtInput.Text
        Try
            bValid = oNumFmt.FormatFieldText(sFieldText, sTestResult, sErrorMessage)
        Finally
            oNumFmt.AllowedDelimiter = sOldAllowed
            oNumFmt.NotAllowedDelimiter = sOldNotAllowed
            oNumFmt.MaxAllowedNumberLen = iOldMaxNumberLen
            oNumFmt.MinRequiredNumberLen = iOldMinNumberLen
            oNumFmt.MaxPrefixLength = iOldMaxPrefixLen
        End Try
        txtOutput.Text = sTestResult
        lblErrMessage.Text = sErrorMessage
        ' On success the error icon is cleared with an empty string; on failure it is placed at
        ' the label's top-left, carrying the formatter's message.
        If bValid Then
            ErrorProvider1.SetError(lblErrMessage, "")
        Else
            ErrorProvider1.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)
            ErrorProvider1.SetError(lblErrMessage, sErrorMessage)
        End If
    End Sub

    Private Sub txtAllowedDelimiter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAllowedDelimiter.ValueChanged
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub txtNotAllowedDelimiter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotAllowedDelimiter.ValueChanged
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub nudMaxPrefixLen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMaxPrefixLen.ValueChanged
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub nudMinNumberLen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinNumberLen.ValueChanged
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub nudMaxNumberLen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMaxNumberLen.ValueChanged
        If Not m_bInitializing Then
            m_bModified = True
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub txtInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        ' Enter runs the same test as the Format button and keeps focus in the input box for the
        ' next try.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            TestFormat()
            txtInput.Focus()
        End If
    End Sub

    Private Sub dlgNumberFormatter_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 reaching the form's KeyDown opens the same help topic as the Help button; Handled
        ' marks the key as consumed.
        If (e.KeyCode = Keys.F1) Then
            InternalShowHelp()
            e.Handled = True
        End If
    End Sub

End Class
