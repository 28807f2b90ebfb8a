' Lets the user edit an image-cluster options object the caller passes in: the image source, the
' folder, a first-page flag, skew tolerance, a 0–100 threshold slider with a mirrored text box,
' and a minimum cluster size. ShowClusterDialog loads the controls from the object while a load
' flag is set, then shows the dialog modally. Start validates the input, writes the values back
' into that same object, remembers the folder in user settings and closes with OK. Cancel closes
' without writing anything. Invalid threshold text is recorded on the error provider, and that
' blocks saving.
Imports Galtarix.Shared
Imports Galtarix.Locator

Public Class dlgClusterOptions

#Region " Private Members"
    ''' <summary>
    ''' The caller's object: it is read when the dialog loads and only its properties are assigned
    ''' on Start, so the caller sees the results through its own reference.
    ''' </summary>
    Private m_oClusterOptions As clsImageClusterOptions
    ''' <summary>
    ''' True only while ShowClusterDialog fills the controls, so the threshold handlers skip
    ''' validation and syncing for the values set during loading.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    Private m_oResMgr As System.Resources.ResourceManager

    Private Const nContextID As Integer = 61

#End Region

#Region " Public Functions "
    ''' <summary>
    ''' Set the clsImageClusterOptions object to fill, and call this.Dialog
    ''' </summary>
    ''' <param name="oClusterOptions"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowClusterDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal oClusterOptions As clsImageClusterOptions) As System.Windows.Forms.DialogResult

        m_oClusterOptions = oClusterOptions
        ' The flag must be raised before InitDialogFromSettings, because filling the threshold
        ' text fires its TextChanged handler.
        m_bDuringLoad = True
        'We are using Resource Explicit form language Pack here, all multi language messages are stored
        'in dlgClusterOptions_lng
        m_oResMgr = New Resources.ResourceManager("Galtarix.ProjectBuilder.dlgClusterOptions_lng", GetType(frmMain).Module.Assembly)

        InitDialogFromSettings()

        m_bDuringLoad = False

        ' This blocks until a button handler calls Close; closing from the title bar gives Cancel.
        Me.ShowDialog(owner)

        Return Me.DialogResult

    End Function
#End Region

#Region " Private Functions "

    Private Sub InitDialogFromSettings()

        ' If the value matches neither case, neither option button is set here and the designer
        ' state remains.
        Select Case m_oClusterOptions.ImageSource
            Case clsImageClusterOptions.ClusterImageSource.ImageSourceTestFolder
                optTestFolder.Checked = True
            Case clsImageClusterOptions.ClusterImageSource.ImageSourceDir
                optOtherDirectory.Checked = True
        End Select

        ' A stored path takes priority; otherwise the last folder saved under ImgClusterPath is
        ' used, or empty if none.
        If Len(m_oClusterOptions.SourcePath) > 0 Then
            txtTestFolder.Text = m_oClusterOptions.SourcePath
        Else
            txtTestFolder.Text = Registry.Instance.GetUserSettings(modInfo.REG_ROOT, modInfo.REG_SEC_SETTINGS, "ImgClusterPath", "")
        End If

        chkFirstPagesOnly.Checked = m_oClusterOptions.UseFirstPageOnly
        chkEnableSkewTolerance.Checked = m_oClusterOptions.UseSkewTolerance

        'Set dialog values
        tbClusterThreshold.Value = CInt(m_oClusterOptions.ClusterThreshold * 100)
        txtClusterThreshold.Text = (m_oClusterOptions.ClusterThreshold * 100).ToString
        udMinClusterSize.Value = m_oClusterOptions.ClusterMinImageCount

    End Sub

    ''' <summary>
    ''' Returns False after showing a message and leaves the dialog open; the image source is
    ''' assigned before the checks, so it is kept even when validation fails.
    ''' </summary>
    Private Function SaveDialogIntoSettings() As Boolean

        If optTestFolder.Checked Then
            m_oClusterOptions.ImageSource = clsImageClusterOptions.ClusterImageSource.ImageSourceTestFolder
        End If
        If optOtherDirectory.Checked Then
            m_oClusterOptions.ImageSource = clsImageClusterOptions.ClusterImageSource.ImageSourceDir
        End If

        ' The folder must exist whichever source option is chosen.
        If Not IO.Directory.Exists(txtTestFolder.Text) Then
            MessageBox.Show(System.String.Format(m_oResMgr.GetString("SaveDialogIntoSettingsFolder"), txtTestFolder.Text), m_IOEM.MsgBoxTitle)
            Return False
        End If

        ' Any error text left by txtClusterThreshold_TextChanged means the typed threshold was
        ' rejected.
        If Len(ErrorProvider1.GetError(txtClusterThreshold)) > 0 Then
            MessageBox.Show(m_oResMgr.GetString("InvalidConfidence"), m_IOEM.MsgBoxTitle)
            Return False
        End If

        m_oClusterOptions.SourcePath = txtTestFolder.Text
        m_oClusterOptions.UseFirstPageOnly = chkFirstPagesOnly.Checked
        m_oClusterOptions.UseSkewTolerance = chkEnableSkewTolerance.Checked

        'Save dialog values
        m_oClusterOptions.ClusterThreshold = tbClusterThreshold.Value / 100
        m_oClusterOptions.ClusterMinImageCount = Convert.ToInt32(udMinClusterSize.Value)

        ' Saving the folder lets a later dialog with an empty SourcePath start from it.
        Registry.Instance.SaveUserSettings(modInfo.REG_ROOT, modInfo.REG_SEC_SETTINGS, "ImgClusterPath", txtTestFolder.Text)
        Return True

    End Function
#End Region

#Region " Event Handlers "
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        ' The message has already been shown, so the dialog simply stays open for correction.
        If SaveDialogIntoSettings() = False Then
            Exit Sub
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub btnSelTestFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelTestFolder.Click

        With FolderBrowserDialog1

            .Description = m_oResMgr.GetString("SelectFolder")
            .SelectedPath = txtTestFolder.Text
            .ShowNewFolderButton = False

            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                txtTestFolder.Text = .SelectedPath
            End If

        End With

    End Sub

    Private Sub optOtherDirectory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOtherDirectory.CheckedChanged

        Dim bEnable As Boolean

        ' The folder text and the browse button are editable only for the other-directory option.
        If optOtherDirectory.Checked Then
            bEnable = True
        Else
            bEnable = False
        End If

        txtTestFolder.Enabled = bEnable
        btnSelTestFolder.Enabled = bEnable

    End Sub

    Private Sub tbClusterThreshold_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbClusterThreshold.Scroll
        ' Setting the text runs txtClusterThreshold_TextChanged, which writes the same value back
        ' to the slider.
        If Not m_bDuringLoad Then
            txtClusterThreshold.Text = tbClusterThreshold.Value.ToString
        End If
    End Sub

    Private Sub txtClusterThreshold_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClusterThreshold.TextChanged

        Dim dConfidence As Double, Ex As Exception
        Dim bOK As Boolean

        ' Accepts 0 to 100 inclusive: "150" sets the error, and "abc" or empty text throws in
        ' Convert and sets it in Catch; a valid value clears the error and moves the slider,
        ' rounded to even, so 42.5 gives 42.
        If Not m_bDuringLoad Then
            Try

                bOK = True
                dConfidence = Convert.ToDouble(txtClusterThreshold.Text)
                If dConfidence < 0 Or dConfidence > 100 Then
                    bOK = False
                    ErrorProvider1.SetError(txtClusterThreshold, m_oResMgr.GetString("InvalidConfidence"))
                End If
                If bOK Then
                    ErrorProvider1.SetError(txtClusterThreshold, "")
                    tbClusterThreshold.Value = Convert.ToInt32(dConfidence)
                End If
            Catch Ex
                ErrorProvider1.SetError(txtClusterThreshold, m_oResMgr.GetString("InvalidConfidence"))
            End Try
        Else
            ErrorProvider1.SetError(txtClusterThreshold, "")
        End If

    End Sub

    Private Sub ShowInternalHelp()

        ' Opens web help at context 61 for ProjectBuilder, with the help root path read from the
        ' registry section.
        Call Galtarix.Shared.modHelp.ShowWebHelp(nContextID, "ProjectBuilder", Mailroom.Common.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)

    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Call ShowInternalHelp()

    End Sub

    Private Sub dlgClusterOptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Windows.Forms.Keys.F1 Then

            Call ShowInternalHelp()

        End If

    End Sub
#End Region
End Class
