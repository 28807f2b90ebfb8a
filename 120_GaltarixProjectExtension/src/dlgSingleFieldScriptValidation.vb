' Runs a modal property dialog for a single-field script validation method. The shared entry point
' builds the dialog, captions it from the validation's type and name, shows it and disposes it.
' Before the dialog is shown, a sample validation sub named after the validation is written into
' the script box. From there the user can test typed input against the validation, copy the sample
' or open the script window. The validation stored by ShowValidationDlg must be set before
' UpdateScriptCode or the Validate button use it.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator

Public Class dlgSingleFieldScriptValidation

    Private m_oScriptValidation As CscSingleFieldScriptValidation
    Private m_bInitializing As Boolean = False
    Private m_bModified As Boolean = False
    Private HELP_CONTEXT_ID As Integer = 2023

    Public Shared Function DisplayValidationDlg(ByVal oValidation As ICscValidationMethod, ByVal oProject As CscProject, ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow) As Boolean

        Dim oDlg As New dlgSingleFieldScriptValidation
        oDlg.Text = ProjectExt.PropertyDlgCaption(oValidation.TypeDisplayName, oValidation.Name)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' the result has been read.
        DisplayValidationDlg = oDlg.ShowValidationDlg(oValidation, oProject, oParent)
        oDlg.Dispose()

    End Function

    Public Function ShowValidationDlg(ByVal oValidation As ICscValidationMethod, ByVal oProject As CscProject, ByVal oParent As Galtarix.Shared.WPF.Services.IMetaWindow) As Boolean

        m_bInitializing = True
        ' The incoming validation is held as a CscSingleFieldScriptValidation. It has to be stored
        ' before UpdateScriptCode runs, because that method reads its Name.
        m_oScriptValidation = oValidation
        UpdateScriptCode()

        m_bInitializing = False
        oParent.SetOwnerForm(Me)
        ' The result is True only when the user confirms with OK and m_bModified is set; Cancel
        ' always yields False.
        If ShowDialog() = Windows.Forms.DialogResult.OK Then
            If m_bModified Then
                ShowValidationDlg = True
            Else
                ShowValidationDlg = False
            End If
        Else
            ShowValidationDlg = False
        End If
    End Function

    Private Sub btnScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScript.Click
        pApplicationWindow.ShowScriptWindow("")
    End Sub

   Private Sub dlgSingleFieldScriptValidation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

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

    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click

        Dim oField As CscXDocField = Nothing
        Dim sErrMsg As String = Nothing

        ' A new standalone field carrying only the typed text lets the validation be tried without
        ' any loaded document.
        oField = New CscXDocField

        oField.Text = txtInput.Text

        Try

            Dim bValid As Boolean = m_oScriptValidation.ValidateSingleField(oField, sErrMsg)
            ' The two error providers share one label. On each result, the provider that does not
            ' apply is cleared with an empty string, which hides its icon, so only the valid or
            ' the invalid icon shows.
            errValid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)
            errInvalid.SetIconAlignment(lblErrMessage, ErrorIconAlignment.TopLeft)

            If bValid Then

                lblErrMessage.Text = dlgSingleFieldScriptValidation_lng.FieldValid
                errValid.SetError(lblErrMessage, dlgSingleFieldScriptValidation_lng.FieldValid)
                errInvalid.SetError(lblErrMessage, "")

            Else

                lblErrMessage.Text = sErrMsg
                errValid.SetError(lblErrMessage, "")
                errInvalid.SetError(lblErrMessage, sErrMsg)

            End If

        Catch ex As Exception

            ' An exception raised while validating, such as a failing script, is shown in a
            ' message box and leaves the label's previous text unchanged.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgBoxTitle)

        End Try

    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click

        txtScriptCode.SelectAll()

    End Sub

    Private Sub btnCopyToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClipboard.Click

        ' Only the current selection is copied, so Select All is needed first to copy the whole
        ' script. The True argument keeps the data on the clipboard after the application exits.
        Clipboard.SetDataObject(txtScriptCode.SelectedText, True)

    End Sub

    Private Sub UpdateScriptCode()

        Dim sScript As String = ""
        ' For a validation named Total, the header becomes "Private Sub Total_Validate(...)". The
        ' sample body rejects any text whose first three characters are not XYZ and sets an error
        ' description when it does.
        sScript = String.Format("Private Sub {0}_Validate(ByVal pValItem As CASCADELib.ICscXDocValidationItem, ByRef ErrDescription As String, ByRef ValidField As Boolean)", m_oScriptValidation.Name) & vbNewLine
        sScript += vbTab + "If Left(pValItem.Text, 3) <> ""XYZ"" Then" & vbNewLine
        sScript += vbTab + vbTab + "ValidField = False" + vbNewLine
        sScript += vbTab + vbTab + "ErrDescription = ""Field must start with XYZ""" + vbNewLine
        sScript += vbTab + "Else" + vbNewLine
        sScript += vbTab + vbTab + "ValidField = True" + vbNewLine
        sScript += vbTab + "End If" + vbNewLine
        sScript += "End Sub" + vbNewLine + vbNewLine
        txtScriptCode.Text = sScript

    End Sub

End Class
