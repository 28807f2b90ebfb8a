' Edits a regular-expression validation method through an embedded format-definition control and
' lets the user test sample text against it. The shared DisplayValidationDlg creates the form,
' hands off to ShowValidationDlg, and disposes the form afterwards. ShowValidationDlg passes the
' project and validation to the control and shows the form modally. ValidateTest runs the
' validation on a temporary field and reports the outcome in a label and two error providers.
' Closing with OK while the control still reports changes asks the user to confirm.
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared.WPF.Services

Public Class dlgRegExpValidation
    Private m_oRegExpValidation As CscRegExpValidation
    Private m_oProject As CscProject
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Set only by the control's Modified event, and decides whether ShowValidationDlg reports a
    ''' change.
    ''' </summary>
    Private m_bModified As Boolean = False
    Private HELP_CONTEXT_ID As Integer = 2009

    Shared Function DisplayValidationDlg(ByVal oValidation As ICscValidationMethod, ByVal oProject As CscProject, ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow, ByVal isTDMode As Boolean) As Boolean
        Dim dlg As New dlgRegExpValidation
        ' The caption combines the validation's type display name with its own name.
        dlg.Text = ProjectExt.PropertyDlgCaption(oValidation.TypeDisplayName(), oValidation.Name)
        DisplayValidationDlg = dlg.ShowValidationDlg(oValidation, oProject, oParent, isTDMode)
        ' The result is captured before disposal, because a form shown with ShowDialog is not
        ' disposed when it closes.
        dlg.Dispose()
    End Function

    Function ShowValidationDlg(ByVal oValidation As ICscValidationMethod, ByVal oProject As CscProject, ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow, ByVal isTDMode As Boolean) As Boolean
        m_bInitializing = True
        m_oRegExpValidation = oValidation
        m_oProject = oProject
        m_bInitializing = False

        ' The control is initialized before the form is shown, so it is populated when the dialog
        ' appears.
        CtlLocFormatDef1.Init(oProject, m_oRegExpValidation, isTDMode)

        oParent.SetOwnerForm(Me)

        ' Only OK combined with a Modified notification returns True. Cancel, or OK without edits,
        ' returns False.
        If ShowDialog() = DialogResult.OK Then
            If m_bModified Then
                Save()
                ShowValidationDlg = True        '// Validation does not return a value -> use only this as modification
            Else
                ShowValidationDlg = False
            End If
        Else
            ShowValidationDlg = False
        End If
    End Function

    Public Sub Save()
    End Sub

    Private Sub ValidateTest()
        Dim msg As String = Nothing 'initialize with nothing

        ' A new field holds the typed text, so the test runs without touching any document field.
        Dim fld As CscXDocField = New CscXDocField
        fld.Text = txtInput.Text

        Try
            Save()

            ' On failure, msg receives the explanation by reference, and that text is then
            ' displayed.
            Dim bValid As Boolean = m_oRegExpValidation.ValidateSingleField(fld, msg)


            ' Both providers anchor on the same label. Each branch gives one of them text and
            ' clears the other with an empty string, so only one icon shows at a time.
            errValid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)
            errInvalid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)


            If bValid Then
                lblErrMessage.Text = dlgRegExpValidation_lng.FieldValid
                errValid.SetError(lblErrMessage, dlgRegExpValidation_lng.FieldValid)
                errInvalid.SetError(lblErrMessage, "")
            Else
                lblErrMessage.Text = msg
                errValid.SetError(lblErrMessage, "")
                errInvalid.SetError(lblErrMessage, msg)
            End If

        Catch ex As Exception
            ' Exceptions from saving or validating are reported in a message box, so they do not
            ' escape the click handler.
            MsgBox(ex.Message, , MsgBoxTitle)
        End Try
    End Sub

    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        ValidateTest()
    End Sub

    Private Sub dlgRegExpValidation_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton2.Click
        Me.Close()
    End Sub

    Private Sub dlgRegExpValidation_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Applies only when closing with OK while the control reports changes. Any answer other
        ' than Yes cancels the close and keeps the dialog open.
        If CtlLocFormatDef1.Changed And Me.DialogResult = DialogResult.OK Then
            If MsgBox(dlgRegExpValidation_lng.reallyClose_Format, MsgBoxStyle.YesNo, MsgBoxTitle) <> MsgBoxResult.Yes Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub txtInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        ' Enter and Ctrl+Enter (which yields a line feed) both trigger the same test as the
        ' Validate button.
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.LineFeed) Then
            Me.ValidateTest()
        End If

    End Sub

    Private Sub CtlLocFormatDef1_LocalizationsModified() Handles CtlLocFormatDef1.LocalizationsModified
        'disable cancel button to avoid modified lng entries in cast to be undone
        UltraButton1.Enabled = False
    End Sub

    Private Sub CtlLocFormatDef1_Modified() Handles CtlLocFormatDef1.Modified
        m_bModified = True
    End Sub

    ''' <summary>
    ''' Any run of two spaces disables Validate. For example, "ab  c" shows the double-blank error,
    ''' while "ab c" re-enables the button and clears the label.
    ''' </summary>
    Private Sub txtInput_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInput.TextChanged
        btnValidate.Enabled = True
        lblErrMessage.Text = ""
        If txtInput.Text.Contains("  ") Then
            lblErrMessage.Text = dlgRegExpValidation_lng.ERROR_DoubleBlank
            btnValidate.Enabled = False
        End If
    End Sub


End Class
