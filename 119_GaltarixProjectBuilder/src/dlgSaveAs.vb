''' <summary>
''' Asks for a new project name and root folder, and hands them back to the caller through the ByRef
''' parameters of Start once the dialog ends with OK. Whenever either text box changes, forbidden
''' characters are stripped and the full path is rebuilt as root\name\name.fpr. The Closing handler
''' checks the input before an OK result is allowed to stand: it rejects an empty name or an
''' unchanged name and folder, creates a missing root folder, and, after confirmation, deletes an
''' existing target folder. Start sets the old name and path fields that this comparison depends on.
''' </summary>
Public Class dlgSaveAs

    'This call is required by the Windows Form Designer.
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Const nCONTEXTID As Integer = 98

    Dim m_oResMgr As New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgSaveAs_lng", GetType(dlgSaveAs).Module.Assembly)

    ''' <summary>
    ''' Both are set by Start and read only in Closing, to catch a save to the same folder under the
    ''' same name.
    ''' </summary>
    Dim m_OldName As String
    Dim m_OldPath As String

    ''' <summary>
    ''' The outputs are written only on OK; otherwise NewName, NewLocation and bConvert keep
    ''' whatever values the caller passed in. The convert box is shown only for invoice projects,
    ''' but its checked state is returned either way.
    ''' </summary>
    Public Function Start(ByVal oProj As Galtarix.Cascade.Project.CscProject, ByVal OldName As String, ByVal OldLocation As String, ByRef NewName As String, ByRef NewLocation As String, ByRef bConvert As Boolean) As DialogResult

        m_OldName = OldName
        m_OldPath = OldLocation

        txtProjName.Text = OldName
        txtProjRoot.Text = OldLocation

        chkConvert.Visible = oProj.IsInvoiceProject

        Dim frmRet As DialogResult

        frmRet = ShowDialog()

        If frmRet = DialogResult.OK Then
            NewName = txtProjName.Text
            NewLocation = txtProjRoot.Text
            bConvert = chkConvert.Checked
        End If

        Return frmRet

    End Function

    Private Sub txtProjName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProjName.TextChanged

        Dim sWork As String = ""

        ' When a forbidden character is found, sWork holds the replacement text, which is then
        ' written back into the box.
        If ContainsChar(txtProjName.Text, NoCharsForFilename, sWork) Then

            Try
                ' The caret sits just after the typed character, so stepping back one keeps it in
                ' place; for example, SelectionStart 4 becomes 3. At the start of the text nPos is
                ' -1, and the empty Catch absorbs the resulting exception. Setting Text raises
                ' TextChanged again, but that second pass has nothing left to strip.
                Dim nPos As Integer = txtProjName.SelectionStart - 1
                txtProjName.Text = sWork

                If nPos > txtProjName.TextLength Then
                    nPos = txtProjName.TextLength
                End If

                txtProjName.SelectionStart = nPos
            Catch ex As Exception
            End Try

            MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_CharsNotAllowed"), GetNotChars(NoCharsForFilename)), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        UpdateFullPath()

    End Sub

    Private Sub UpdateFullPath()

        Dim sPath As String = txtProjRoot.Text

        ' Adding a separator only when one is missing avoids a doubled backslash; for example,
        ' root C:\Proj and name A give C:\Proj\A\A.fpr.
        If Not sPath.EndsWith("\") Then
            sPath &= "\"
        End If

        sPath &= txtProjName.Text & "\" & txtProjName.Text & ".fpr"

        txtFullProjPath.Text = sPath

    End Sub

    Private Sub txtProjRoot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProjRoot.TextChanged

        Dim sWork As String = ""

        ' This repeats the name box handling, but uses the character set for directories.
        If ContainsChar(txtProjRoot.Text, NoCharsForDir, sWork) Then

            Try
                Dim nPos As Int32 = txtProjRoot.SelectionStart - 1
                txtProjRoot.Text = sWork

                If nPos > txtProjRoot.TextLength Then
                    nPos = txtProjRoot.TextLength
                End If

                txtProjRoot.SelectionStart = nPos
            Catch ex As Exception

            End Try
            MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_CharsNotAllowedForDir"), GetNotChars(NoCharsForDir)), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        UpdateFullPath()

    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub frmNewProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.F1) Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(nCONTEXTID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)
    End Sub

    Private Sub dlgSaveAs_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Cancel and the window close button leave DialogResult other than OK, so the form closes
        ' without any checks.
        If Me.DialogResult <> DialogResult.OK Then Exit Sub

        If txtProjName.Text.Length = 0 Then
            MsgBox(m_oResMgr.GetString("InvalidName"), CType(MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, MsgBoxStyle), m_IOEM.MsgBoxTitle)
            e.Cancel = True
        Else
            ' The root folder is created here even if a later check cancels the close.
            If IO.Directory.Exists(txtProjRoot.Text) = False Then
                Galtarix.Shared.FileFunctions.RecursiveCreatePath(txtProjRoot.Text)
            End If

            ' Trailing slashes are trimmed and case is ignored, so C:\P\ matches c:\p. Appending
            ' "" turns Nothing into an empty string.
            If String.Equals(txtProjRoot.Text.TrimEnd("\"c, "/"c), (m_OldPath & "").TrimEnd("\"c, "/"c), StringComparison.OrdinalIgnoreCase) And String.Equals(m_OldName & "", txtProjName.Text, StringComparison.OrdinalIgnoreCase) Then
                MsgBox(m_oResMgr.GetString("Same"), CType(CType(MsgBoxStyle.OKOnly, Integer) + CType(MsgBoxStyle.Exclamation, Integer), MsgBoxStyle), m_IOEM.MsgBoxTitle)
                e.Cancel = True
            ElseIf IO.Directory.Exists(txtProjRoot.Text & "\" & txtProjName.Text) Then
                Dim tmpDlgResult As DialogResult

                tmpDlgResult = MessageBox.Show(m_oResMgr.GetString("Exists"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo)

                If tmpDlgResult = DialogResult.No Then
                    e.Cancel = True
                Else
                    Try
                        ' Only the first lock file is removed before the recursive delete. Any
                        ' failure shows its message and keeps the dialog open.
                        Dim lckFiles() As String = IO.Directory.GetFiles(txtProjRoot.Text & "\" & txtProjName.Text, "*.lck")

                        If lckFiles.Length > 0 Then
                            IO.File.Delete(lckFiles(0))
                        End If

                        IO.Directory.Delete(txtProjRoot.Text & "\" & txtProjName.Text, True)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                    End Try

                End If
            End If

        End If

    End Sub

    Private Sub btnSelBaseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelBaseFolder.Click
        Dim sPath As String

        sPath = BrowseForFolder(m_oResMgr.GetString("Select a root folder"), txtProjRoot.Text)

        ' An empty result means the browser was cancelled, so the root folder stays unchanged.
        If Len(sPath) > 0 Then
            txtProjRoot.Text() = sPath
        End If

    End Sub

    Private Function BrowseForFolder(ByVal Title As String, ByVal StartPath As String) As String

        FolderBrowserDialog1.Description = Title
        FolderBrowserDialog1.SelectedPath = StartPath
        Dim dlgRet As DialogResult = FolderBrowserDialog1.ShowDialog()

        ' Only Cancel maps to an empty string; every other result returns the selected path.
        If dlgRet = DialogResult.Cancel Then
            Return ""
        Else
            Return FolderBrowserDialog1.SelectedPath
        End If

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' DialogResult is not set here, so ShowDialog reports Cancel and Closing skips validation.
        Close()
    End Sub

End Class
