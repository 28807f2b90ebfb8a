' Provides a modal dialog for editing a word-list dictionary's import source, delimiters, removed
' characters and case, auto-update and replace-value options. Each Show method binds the dialog to
' a CscDictionary, loads the controls from it in InitDialogFromObject, and returns once the dialog
' closes. Changing a control rebuilds a preview grid from a scratch dictionary, so the bound
' object stays unchanged until validation passes in TryToSaveChanges. A downloaded copy of a web
' source is kept in one temporary file for the dialog's lifetime and deleted when the form closes.
Imports System.Windows.Forms
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Transformation.Help
Imports Galtarix.Transformation.Shared.IO

Public Class dlgDictionarySettings
    ''' <summary>
    ''' The dictionary being edited; it receives the control values only through SaveChanges, after
    ''' validation.
    ''' </summary>
    Private m_oDictionary As Galtarix.Cascade.Project.CscDictionary
    ''' <summary>
    ''' True while InitDialogFromObject fills the controls, so that the change handlers do not count
    ''' the initial load as an edit.
    ''' </summary>
    Private m_bDuringInit As Boolean
    Private m_bMustReimport As Boolean
    ''' <summary>
    ''' Cleared by the OK and Cancel buttons so that the Closing handler asks about saving only when
    ''' the form is closed some other way.
    ''' </summary>
    Private m_bAskOnExit As Boolean = True
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' Local path of the downloaded copy of a web source; it is reused on later previews and
    ''' deleted in FormClosing.
    ''' </summary>
    Private _tempImportedFile As String = String.Empty

    Private Const HELP_CONTEXT_ID As Integer = 2007

    Private Const ComputerOptionIndex As Integer = 0
    Private Const WebOptionIndex As Integer = 1

    ''' <summary>
    ''' Returns True whenever the user confirms with OK, whether or not any setting changed.
    ''' </summary>
    Public Function ShowNewDictionary(ByVal owner As IWin32Window, ByVal oDictionary As Galtarix.Cascade.Project.CscDictionary) As Boolean
        m_oDictionary = oDictionary
        InitDialogFromObject()

        If ShowDialog(owner) = DialogResult.OK Then
            ShowNewDictionary = True
        Else
            ShowNewDictionary = False
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the dialog ends with OK and at least one edit was made, so the caller
    ''' can skip a reimport otherwise.
    ''' </summary>
    Public Function ShowDictionarySettings(ByVal owner As IWin32Window, ByVal oDictionary As Galtarix.Cascade.Project.CscDictionary) As Boolean
        m_oDictionary = oDictionary
        InitDialogFromObject()

        Dim bReturn As Boolean = False

        If ShowDialog(owner) = DialogResult.OK Then
            If m_bMustReimport Or m_bChanged Then
                bReturn = True
                ' Resetting the flags lets the next call on the same dialog instance start from a
                ' clean state.
                m_bChanged = False
                m_bMustReimport = False
            End If
        End If

        m_oDictionary = Nothing
        ShowDictionarySettings = bReturn
    End Function

    Private Sub SaveChanges()
        m_oDictionary.ImportFilename = ResourceSelector1.Uri.OriginalString
        m_oDictionary.Credentials = ResourceSelector1.CscCredentials
        m_oDictionary.DelimiterChars = txtFieldDelimiter.Text
        m_oDictionary.AdditionalDelimiterChars = txtAdditionalDel.Text
        m_oDictionary.RemoveChars = txtDelChars.Text
        m_oDictionary.IgnoreCase = chkConvToLCase.Checked
        m_oDictionary.AutoUpdate = chkAutoUpdate.Checked
        m_oDictionary.HaveReplaceValues = chkHaveReplaceText.Checked
    End Sub

    ''' <summary>
    ''' Checks the inputs in order and stops at the first failure with a message, leaving the
    ''' dictionary untouched; SaveChanges runs only when all checks pass.
    ''' </summary>
    Private Function TryToSaveChanges() As Boolean
        If ResourceSelector1.Uri Is Nothing OrElse String.IsNullOrEmpty(ResourceSelector1.Uri.OriginalString) Then
            MessageBox.Show(dlgDictionarySettings_lng.NeedImportFile, modMain.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' In replace-value mode each line must be split into word and replacement, so a field
        ' delimiter is required.
        If chkHaveReplaceText.Checked And txtFieldDelimiter.Text = "" Then
            MessageBox.Show(dlgDictionarySettings_lng.NeedDelimiter, modMain.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' A blank may appear in either the additional delimiters or the characters to remove, but
        ' not in both.
        If txtAdditionalDel.Text.Contains(" ") And txtDelChars.Text.Contains(" ") Then
            MessageBox.Show(dlgDictionarySettings_lng.BlankCannotBeUsedTwice, modMain.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Call SaveChanges()
        TryToSaveChanges = True
    End Function

    Private Sub InitDialogFromObject()
        ' Suppresses the change handlers, which would otherwise flag the dialog as changed while
        ' it is only being filled.
        m_bDuringInit = True

        ResourceSelector1.FileFilter = dlgDictionarySettings_lng.Filter
        ' The file picker opens in the Dict folder next to the entry executable, e.g.
        ' "C:\App\Dict".
        ResourceSelector1.InitalDirectory = GetAppPath() + "\Dict"

        Dim uri As Uri = UriFunctions.GetUriFromFilename(m_oDictionary.ImportFilename)
        ResourceSelector1.SetUriAndCredentials(uri, m_oDictionary.Credentials.ToNetworkCredential(), m_oDictionary.Credentials.UseWindowsAuthentication)

        txtFieldDelimiter.Text = m_oDictionary.DelimiterChars
        txtAdditionalDel.Text = m_oDictionary.AdditionalDelimiterChars
        txtDelChars.Text = m_oDictionary.RemoveChars
        chkConvToLCase.Checked = m_oDictionary.IgnoreCase
        chkAutoUpdate.Checked = m_oDictionary.AutoUpdate
        chkHaveReplaceText.Checked = m_oDictionary.HaveReplaceValues

        FillWordList(m_oDictionary)

        m_bDuringInit = False
    End Sub

    ''' <summary>
    ''' Rebuilds the preview grid; the column count follows the replace-text checkbox rather than
    ''' the passed dictionary's own flag.
    ''' </summary>
    Private Sub FillWordList(ByVal oDictionary As Galtarix.Cascade.Project.CscDictionary)
        Dim i As Integer
        Dim nColWidth As Integer, nTotalColWidth As Integer

        MpsWordList.Clear()

        ' The columns must exist before DisplayDictionary runs, because replace mode writes into
        ' column 1.
        If Not chkHaveReplaceText.Checked Then
            MpsWordList.Columns = 1
            MpsWordList.ColumnText(0) = dlgDictionarySettings_lng.Word
        Else
            MpsWordList.Columns = 2
            MpsWordList.ColumnText(0) = dlgDictionarySettings_lng.Word
            MpsWordList.ColumnText(1) = dlgDictionarySettings_lng.Replace_Text
        End If

        MpsWordList.RowColText = " "
        MpsWordList.OpenEnded = False
        MpsWordList.ColHeaderAppearance = Galtarix.Memphis.TreeGrid.HeaderAppearanceConstants.MpsFlatHeader

        DisplayDictionary(oDictionary)

        ' Widths are measured after the rows are added so that each column fits its content; the
        ' total, e.g. 120 + 80 = 200, becomes the grid's scrollable width.
        For i = 0 To MpsWordList.Columns - 1
            nColWidth = CInt(MpsWordList.CalcOptimalColumnWidth(i))
            MpsWordList.ColumnWidth(i) = nColWidth
            nTotalColWidth = nTotalColWidth + nColWidth
        Next i

        MpsWordList.HorizontalExtent = nTotalColWidth
    End Sub

    ''' <summary>
    ''' Fills the grid from the dictionary's local text file, or from the picked source when no text
    ''' file is set; it returns without changes if no source is picked.
    ''' </summary>
    Private Sub DisplayDictionary(ByVal oDictionary As Galtarix.Cascade.Project.CscDictionary)
        Dim scr As Galtarix.Cascade.Project.CscTextReader = Nothing
        Dim fd As Galtarix.Cascade.Project.CscRecordFilter
        Dim sLine As String
        Dim i As Integer
        Dim nRow As Integer

        If ResourceSelector1.Uri Is Nothing OrElse Len(ResourceSelector1.Uri.OriginalString) = 0 Then Exit Sub
        Try
            scr = New Galtarix.Cascade.Project.CscTextReader
            scr.ConvertToLower = False

            'Import only the first 1000 words in file (since it is a word list to display and not a complete dictionary)
            Dim arrFields() As String
            Try
                If String.IsNullOrEmpty(oDictionary.TextFilename) Then
                    Dim pickedUri = ResourceSelector1.Uri
                    Dim pickedfileName As String
                    ' A web source is downloaded first; the same temporary path is overwritten on
                    ' later previews instead of creating a new file each time.
                    If pickedUri.IsWeb() Then
                        If Not String.IsNullOrEmpty(_tempImportedFile) Then
                            CopyFromUriTo(pickedUri, ResourceSelector1.Credentials, _tempImportedFile)
                        Else
                            _tempImportedFile = GetLocalTempCopyOf(pickedUri, ResourceSelector1.Credentials)
                        End If
                        pickedfileName = _tempImportedFile
                    Else
                        pickedfileName = pickedUri.OriginalString
                    End If
                    scr.Open(pickedfileName)
                Else
                    scr.Open(oDictionary.TextFilename)
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
                Exit Sub
            End Try

            If Not chkHaveReplaceText.Checked Then
                ' i runs from 0 through 1000, so at most 1001 lines are read, and skipped empty
                ' lines still count toward that limit.
                For i = 0 To 1000
                    sLine = scr.ReadNextLine
                    If Len(sLine) > 0 Then MpsWordList.AddItem(sLine)
                Next
            Else
                ' Splits each line on the field delimiter without lowercasing or removing
                ' characters, so the preview shows the raw text.
                fd = New Galtarix.Cascade.Project.CscRecordFilter
                fd.ConvertToLower = False
                fd.KeepEmptyFields = True
                fd.RemoveChars = ""
                fd.DelimiterChars = txtFieldDelimiter.Text

                For i = 0 To 1000
                    sLine = scr.ReadNextLine
                    If Len(sLine) > 0 Then
                        arrFields = fd.SplitLine(sLine)
                        nRow = MpsWordList.AddItem(arrFields(0))
                        ' With delimiter ";" the line "colour;color" shows word "colour" and
                        ' replacement "color"; a line "grey" without a second field shows "grey"
                        ' in both columns.
                        If arrFields.GetLength(0) > 1 Then
                            MpsWordList.CellText(nRow, 1) = arrFields(1)
                        Else
                            MpsWordList.CellText(nRow, 1) = arrFields(0)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "")
        Finally
            If scr IsNot Nothing Then scr.Close()
        End Try
    End Sub

    Private Sub dlgDictionarySettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Call InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Call InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Changing the case setting alters how the dictionary is built, so it marks both a change and
    ''' a needed reimport.
    ''' </summary>
    Private Sub chkConvToLCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConvToLCase.CheckedChanged
        If Not m_bDuringInit Then
            m_bMustReimport = True
            m_bChanged = True
        End If
    End Sub

    Private Sub txtFieldDelimiter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFieldDelimiter.TextChanged
        If Not m_bDuringInit Then
            m_bMustReimport = True
            m_bChanged = True
        End If
    End Sub

    Private Sub txtAdditionalDel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdditionalDel.TextChanged
        If Not m_bDuringInit Then
            m_bMustReimport = True
            m_bChanged = True
        End If
    End Sub

    Private Sub txtDelChars_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDelChars.TextChanged
        If Not m_bDuringInit Then
            m_bMustReimport = True
            m_bChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Toggling replace mode changes the grid's column layout, so the preview is rebuilt at once
    ''' from the current control values.
    ''' </summary>
    Private Sub chkHaveReplaceText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHaveReplaceText.CheckedChanged
        If Not m_bDuringInit Then
            Call Import()
            m_bMustReimport = True
            m_bChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The dialog closes only when validation and saving succeed; otherwise it stays open with the
    ''' message already shown.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If TryToSaveChanges() Then
            m_bAskOnExit = False
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clearing the flag makes the Closing handler close without asking to save.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_bAskOnExit = False
    End Sub

    ''' <summary>
    ''' Asks about unsaved edits only when the form closes without the OK or Cancel button; Cancel
    ''' keeps the form open, No closes without saving, Yes saves or keeps the form open if
    ''' validation fails.
    ''' </summary>
    Private Sub dlgDictionarySettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not m_bAskOnExit Then Exit Sub
        If Not m_bChanged Then Exit Sub
        Dim result As MsgBoxResult = MsgBox(dlgDictionarySettings_lng.Do_you_want_to_save_changes_, MsgBoxStyle.YesNoCancel, modMain.MsgBoxTitle)
        If result = MsgBoxResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If

        If result = MsgBoxResult.Yes Then
            If TryToSaveChanges() Then
                Me.DialogResult = DialogResult.OK
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The resource selector is updated even during initialisation so that it mirrors the checkbox;
    ''' after that, a change is flagged without requiring a reimport.
    ''' </summary>
    Private Sub chkAutoUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoUpdate.CheckedChanged
        ResourceSelector1.AutoUpdateChecked = chkAutoUpdate.Checked
        If Not m_bDuringInit Then
            m_bChanged = True
            ResourceSelector1.CheckForImportFileErrors()
        End If
    End Sub

    ''' <summary>
    ''' Builds a scratch dictionary from the current control values and previews it, so unsaved
    ''' settings can be seen without writing to the bound dictionary.
    ''' </summary>
    Private Sub Import()
        Dim oDictionary As Galtarix.Cascade.Project.CscDictionary
        Dim importfile As String

        If ResourceSelector1.Uri Is Nothing Then
            importfile = String.Empty
        Else
            importfile = ResourceSelector1.Uri.OriginalString
        End If

        ' With no source picked there is nothing to preview, and the grid keeps its current
        ' content.
        If String.IsNullOrEmpty(importfile) Then
            Exit Sub
        End If

        Try
            oDictionary = New Galtarix.Cascade.Project.CscDictionary
            oDictionary.ImportFilename = importfile
            oDictionary.Credentials = ResourceSelector1.Credentials.ToCscNetworkCredential()
            oDictionary.Credentials.UseWindowsAuthentication = ResourceSelector1.CscCredentials.UseWindowsAuthentication
            oDictionary.DelimiterChars = txtFieldDelimiter.Text
            oDictionary.AdditionalDelimiterChars = txtAdditionalDel.Text
            oDictionary.RemoveChars = txtDelChars.Text
            oDictionary.IgnoreCase = chkConvToLCase.Checked
            oDictionary.AutoUpdate = chkAutoUpdate.Checked
            oDictionary.HaveReplaceValues = chkHaveReplaceText.Checked

            FillWordList(oDictionary)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' F1 and the Help button both open the same help context.
    ''' </summary>
    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Function GetAppPath() As String
        Dim sPath As String
        sPath = System.Reflection.Assembly.GetEntryAssembly.Location
        ' Keeps the folder of the entry executable, for example "C:\App\Tool.exe" gives "C:\App".
        sPath = IO.Path.GetDirectoryName(sPath)
        GetAppPath = sPath
    End Function

    ''' <summary>
    ''' Picking a different source refreshes the preview and marks a reimport, except while the
    ''' dialog is being filled from the dictionary.
    ''' </summary>
    Private Sub OnResourceChanged() Handles ResourceSelector1.ResourceChanged
        If Not m_bDuringInit Then
            Call Import()
            m_bMustReimport = True
            m_bChanged = True
        End If
    End Sub

    Private Sub dlgDictionarySettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Removes the temporary download of a web source, whatever the close reason.
    ''' </summary>
    Private Sub dlgDictionarySettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call DeleteFile(_tempImportedFile)
    End Sub
End Class
