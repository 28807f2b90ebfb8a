' A modal dialog edits a standard validation method's settings: minimum and maximum length checks,
' an allowed or disallowed character set, and whether an empty field passes. DisplayValidationDlg
' creates the form, sets its caption and hands off to ShowValidationDlg. That method copies the
' validation's properties into the controls while an initializing flag is set, shows the form, and
' writes back through Save only after OK following a recorded change. The Validate button applies
' the on-screen settings to test sample input, then restores the stored ones.
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared.WPF.Services

Public Class dlgStandardValidation

    Private m_oStdValidation As CscStandardValidation
    ''' <summary>
    ''' Set only while ShowValidationDlg loads values, so the change events raised by filling the
    ''' controls are not counted as user edits.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Decides whether Save runs after OK; OK with no change returns False and leaves the
    ''' validation object untouched.
    ''' </summary>
    Private m_bModified As Boolean = False
    Private HELP_CONTEXT_ID As Integer = 2021

    ''' <summary>
    ''' Returns True only when the user pressed OK and changed something; the form is disposed
    ''' before this returns.
    ''' </summary>
    Public Shared Function DisplayValidationDlg(ByVal oValidation As ICscValidationMethod, _
                                            ByVal oProject As CscProject, _
                                            ByVal oParent As IMetaWindow) As Boolean


        Dim vDialog As New dlgStandardValidation
        vDialog.Text = ProjectExt.PropertyDlgCaption(oValidation.TypeDisplayName, oValidation.Name)
        DisplayValidationDlg = vDialog.ShowValidationDlg(oValidation, oProject, oParent)
        vDialog.Dispose()
    End Function

    Public Function ShowValidationDlg(ByVal oValidation As ICscValidationMethod, _
                                   ByVal oProject As CscProject, _
                                   ByVal oParent As IMetaWindow) As Boolean
        UltraToolTipManager1.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        Dim tip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        tip.ToolTipTitle = dlgStandardValidation_lng.TTI_Header
        tip.ToolTipTextFormatted = "<p style=""width: 300px; margin-left: 10px; margin-right: 10px;...""" & ">" & dlgStandardValidation_lng.TTI_Text & "</p>"
        UltraToolTipManager1.SetUltraToolTip(uceAllowEmptyField, tip)
        ' Runs against the controls' initial state; the checkbox assignments below raise
        ' CheckedChanged whenever a value actually changes, and each handler calls this again.
        EnableAllowEmpty()

        m_bInitializing = True
        ' DirectCast throws if the method passed in is not a CscStandardValidation.
        m_oStdValidation = DirectCast(oValidation, CscStandardValidation)
        With m_oStdValidation
            Me.uceCheckMinLength.Checked = .CheckMinLength
            Me.uceCheckMaxLength.Checked = .CheckMaxLength
            Me.uceCheckAllowedChars.Checked = .CheckAllowedCharacters
            ' If both character flags are stored as True, checking this box makes its handler
            ' clear uceCheckAllowedChars. Both boxes then end up unchecked, and Save would store
            ' both as False; m_bModified stays False here because initializing is set.
            Me.uceCheckDisallowedChars.Checked = .CheckDisallowedCharacters
            Me.uneMinLength.Value = .MinLength
            ' Set explicitly because the handler does not fire when Checked already had the loaded
            ' value.
            Me.uneMinLength.Enabled = uceCheckMinLength.Checked
            Me.uneMaxLength.Value = .MaxLength
            Me.uneMaxLength.Enabled = uceCheckMaxLength.Checked
            Me.txtAllowedCharacters.Text = .AllowedCharacters
            Me.txtDisallowedCharacters.Text = .DisallowedCharacters
            Me.txtAllowedCharacters.Enabled = uceCheckAllowedChars.Checked
            Me.txtDisallowedCharacters.Enabled = uceCheckDisallowedChars.Checked
            Me.uceAllowEmptyField.Checked = .AllowEmptyField
        End With
        m_bInitializing = False
        oParent.SetOwnerForm(Me)
        ' Cancel or closing the form returns False even if controls were changed.
        If (Me.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
            If m_bModified Then
                Save()
                ShowValidationDlg = True
            Else
                ShowValidationDlg = False
            End If
        Else
            ShowValidationDlg = False
        End If
    End Function

    ''' <summary>
    ''' Copies every control value onto the validation object; used for the final commit and for the
    ''' temporary test in btnValidate_Click.
    ''' </summary>
    Public Sub Save()
        With m_oStdValidation
            .CheckMinLength = Me.uceCheckMinLength.Checked
            .CheckMaxLength = Me.uceCheckMaxLength.Checked
            .CheckAllowedCharacters = Me.uceCheckAllowedChars.Checked
            .CheckDisallowedCharacters = Me.uceCheckDisallowedChars.Checked
            ' The numeric editors hold their value as Object, so CInt converts it before it is
            ' stored.
            .MinLength = CInt(Me.uneMinLength.Value)
            .MaxLength = CInt(Me.uneMaxLength.Value)
            .AllowedCharacters = Me.txtAllowedCharacters.Text
            .DisallowedCharacters = Me.txtDisallowedCharacters.Text
            .AllowEmptyField = Me.uceAllowEmptyField.Checked
        End With
    End Sub

    ''' <summary>
    ''' Each handler follows the same pattern: refresh the allow-empty box, enable the matching
    ''' input, and mark the dialog modified unless initializing.
    ''' </summary>
    Private Sub uceCheckMinLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceCheckMinLength.CheckedChanged
        EnableAllowEmpty()
        If Me.uceCheckMinLength.Checked Then
            Me.uneMinLength.Enabled = True
        Else
            Me.uneMinLength.Enabled = False
        End If

        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub uceCheckMaxLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceCheckMaxLength.CheckedChanged
        EnableAllowEmpty()
        If Me.uceCheckMaxLength.Checked Then
            Me.uneMaxLength.Enabled = True
        Else
            Me.uneMaxLength.Enabled = False
        End If

        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub uceCheckAllowedChars_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceCheckAllowedChars.CheckedChanged
        EnableAllowEmpty()
        If Me.uceCheckAllowedChars.Checked Then
            Me.txtAllowedCharacters.Enabled = True
            ' The two character checks exclude each other. Clearing the other box raises its
            ' handler, which disables its text box; unchecking either box never re-checks the
            ' other.
            Me.uceCheckDisallowedChars.Checked = False
        Else
            Me.txtAllowedCharacters.Enabled = False
        End If

        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub uneMinLength_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneMinLength.ValueChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub uneMaxLength_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneMaxLength.ValueChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub txtAllowedCharacters_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAllowedCharacters.ValueChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub uceCheckDisallowedChars_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceCheckDisallowedChars.CheckedChanged
        EnableAllowEmpty()
        If Me.uceCheckDisallowedChars.Checked Then
            Me.txtDisallowedCharacters.Enabled = True
            ' Mirror of the exclusion in uceCheckAllowedChars_CheckedChanged.
            Me.uceCheckAllowedChars.Checked = False
        Else
            Me.txtDisallowedCharacters.Enabled = False
        End If

        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub txtDisallowedCharacters_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDisallowedCharacters.ValueChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        Dim sMessage As String = Nothing
        ' The test field carries only the text typed into txtInput.
        Dim oField = New Galtarix.Cascade.XDoc.CscXDocField


        oField.Text = Me.txtInput.Text
        ' The stored values are put back after the test, so only OK keeps the on-screen settings.
        Dim bCheckMinLength As Boolean = m_oStdValidation.CheckMinLength
        Dim bCheckMaxLength As Boolean = m_oStdValidation.CheckMaxLength
        Dim bCheckAllowedChars As Boolean = m_oStdValidation.CheckAllowedCharacters
        Dim bCheckDisallowedChars As Boolean = m_oStdValidation.CheckDisallowedCharacters
        Dim iMinLength As Integer = m_oStdValidation.MinLength
        Dim iMaxLength As Integer = m_oStdValidation.MaxLength
        Dim sAllowedChars As String = m_oStdValidation.AllowedCharacters
        Dim sDisallowedChars As String = m_oStdValidation.DisallowedCharacters
        Dim bAllowEmptyField As Boolean = m_oStdValidation.AllowEmptyField
        ' Save overwrites the live object so ValidateSingleField uses the on-screen settings;
        ' Finally puts the stored copies back whether the test passes, fails or throws.
        Try
            Save()
            Dim IsValid As Boolean = m_oStdValidation.ValidateSingleField(oField, sMessage)
            ' One error provider is used for each outcome. The one that does not apply is cleared
            ' with an empty string, so only one icon shows beside the message label.
            Me.errValid.SetIconAlignment(Me.lblErrMessage, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Me.errInvalid.SetIconAlignment(Me.lblErrMessage, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If IsValid Then
                lblErrMessage.Text = dlgStandardValidation_lng.FieldValid
                errValid.SetError(Me.lblErrMessage, dlgStandardValidation_lng.FieldValid)
                errInvalid.SetError(lblErrMessage, "")
            Else
                lblErrMessage.Text = sMessage
                errValid.SetError(lblErrMessage, "")
                errInvalid.SetError(lblErrMessage, sMessage)
            End If
        Catch ex As Exception
            ' The exception is reported to the user and the restore in Finally still runs.
            MsgBox(ex.Message, , MsgBoxTitle)
        Finally
            With m_oStdValidation
                .CheckMinLength = bCheckMinLength
                .CheckMaxLength = bCheckMaxLength
                .CheckAllowedCharacters = bCheckAllowedChars
                .CheckDisallowedCharacters = bCheckDisallowedChars
                .MinLength = iMinLength
                .MaxLength = iMaxLength
                .AllowedCharacters = sAllowedChars
                .DisallowedCharacters = sDisallowedChars
                .AllowEmptyField = bAllowEmptyField
            End With
        End Try
    End Sub

    Private Sub uceAllowEmptyField_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceAllowEmptyField.CheckedChanged
        If Not m_bInitializing Then m_bModified = True
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Both the Help button and F1 go through here with context id 2021.
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' F1 pressed while the form has the key focus opens the same help as the Help button.
    ''' </summary>
    Private Sub dlgStandardValidation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = System.Windows.Forms.Keys.F1) Then
            InternalShowHelp()
        End If
    End Sub
    ''' <summary>
    ''' Allow-empty only applies when at least one of the four checks is on. With all four unchecked
    ''' the box is disabled, but its Checked value is kept and Save still stores it.
    ''' </summary>
    Private Sub EnableAllowEmpty()
        If uceCheckAllowedChars.Checked Or uceCheckDisallowedChars.Checked Or uceCheckMaxLength.Checked Or uceCheckMinLength.Checked Then
            uceAllowEmptyField.Enabled = True
        Else
            uceAllowEmptyField.Enabled = False
        End If
    End Sub
End Class
