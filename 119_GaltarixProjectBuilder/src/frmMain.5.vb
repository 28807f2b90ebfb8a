' Saves and restores the main window's layout as per-user registry settings: panel and control
' sizes, the document viewer's bounds, the class tree's column order and widths, and two ten-slot
' most-recent lists, one of test folders and one of reference sets. The Initialize routines read
' each value with a fallback default, and the Save routines write the same keys back when the form
' closes. Opening a test folder, from the dialog or from a recent entry, goes through
' LoadTestFolder. LoadTestFolder hands the folder to the file list control, gates the validation
' tools and moves the folder to the front of the recent list. Every push or removal on the test
' folder list is followed by a refresh of the toolbar menu.
#Region "Imports"
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.AFC.Editors
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Shared
Imports Galtarix.Locator
Imports Infragistics.Win.UltraWinToolbars

#End Region

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Private Member Variables"

#End Region


#Region "Private methods"

    ''' <summary>
    ''' Height and width are saved only when positive, so a collapsed viewer does not overwrite a
    ''' good stored size.
    ''' </summary>
    Private Sub SaveDocViewer()
        ' save editor's height
        '      this is enough to set the proper window size
        '      on start up since its corners are anchored
        If m_DocViewer.Height > 0 Then _
            Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DocViewer.Height", CStr(m_DocViewer.Height))
        ' Width follows the same positive-only rule as height.
        If m_DocViewer.Width > 0 Then _
            Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DocViewer.Width", CStr(m_DocViewer.Width))
        ' Top and Left are written without a check, so negative coordinates are stored as they
        ' are.
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DocViewer.Top", CStr(m_DocViewer.Top))
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DocViewer.Left", CStr(m_DocViewer.Left))
    End Sub

    ' read and set window sizes from registry
    Private Sub InitializeFormsLayout()
        ' With Resume Next each line stands alone: if a stored value is not numeric, CInt fails
        ' and that control keeps its current size, while the later lines still run.
        On Error Resume Next
        Panel_Left.Width = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PanelClassTree.Width", "400"))
        ' The fallback is the control's current height, so a missing key leaves it unchanged.
        CtlFileLists.Height = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlFileLists1.Height", CtlFileLists.Height.ToString))
        CtlClassificationResults.Height = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ClsResult.Height", "100"))
        CtlFieldView.Height = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlFieldView1.Height", "100"))
        CtlInstructions.Height = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlInstructions1.Height", "100"))
        CtlFieldDef.Height = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlFieldDef1.Height", "100"))
        ' This split is not stored; the field-def panel is sized to the mean of its own width and
        ' the locator panel's width, e.g. 300 and 500 give 400.
        CtlFieldDef.PanelFieldDefs.Width = CInt((CtlFieldDef.PanelFieldDefs.Width + CtlFieldDef.panelLocator.Width) / 2)
        CtlFolderFieldDef.Height = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlFolderFieldDef.Height", "100"))

        Panel_Left.Visible = True 'make tree list visible
    End Sub

    ''' <summary>
    ''' Uses the same keys InitializeFormsLayout reads, and skips sizes of zero or less so a
    ''' collapsed control keeps its previous stored value.
    ''' </summary>
    Private Sub SaveFormsLayout()
        If Panel_Left.Width > 0 Then _
            Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "PanelClassTree.Width", CStr(Panel_Left.Width))
        If CtlFileLists.Height > 0 Then _
            Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlFileLists1.Height", CStr(CtlFileLists.Height))
        If CtlClassificationResults.Height > 0 Then _
            Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ClsResult.Height", CStr(CtlClassificationResults.Height))
        If CtlFieldView.Height > 0 Then _
            Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlFieldView1.Height", CStr(CtlFieldView.Height))
        If CtlInstructions.Height > 0 Then _
            Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlInstructions1.Height", CStr(CtlInstructions.Height))
        If CtlFieldDef.Height > 0 Then _
            Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlFieldDef1.Height", CStr(CtlFieldDef.Height))
        If CtlFolderFieldDef.Height > 0 Then _
            Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "CtlFolderFieldDef.Height", CStr(CtlFolderFieldDef.Height))
    End Sub
    ''' <summary>
    ''' Restores the class tree's column order, widths and column-tool check states. The default
    ''' order string is "1;2;3;4;5;6;", and its trailing semicolon makes Split return seven
    ''' elements.
    ''' </summary>
    Private Sub InitializeProjectViewOptions()
        Dim ii As Integer
        Dim iDisplayColumn As Short
        Dim iWidth As Integer
        Dim oTool As StateButtonTool
        Dim s As String = ""

        On Error Resume Next
        'initialize column positions
        For ii = 1 To 6
            s &= CStr(ii) & ";"
        Next ii

        Dim strSequence As String
        Dim sa() As String
        strSequence = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ColumnSequence", s)
        ' A stored sequence from SaveProjectViewOptions has no trailing semicolon, so six entries
        ' give UBound 5; anything shorter falls back to the default order.
        sa = Split(strSequence, ";")
        If (UBound(sa) < 5) Then
            sa = Split(s, ";")
        End If
        For ii = 1 To 6
            'set single column position
            iDisplayColumn = ClassTree.get_DisplayColumn(CShort(ii))
            ' Moves whatever column is displayed for logical column ii to its stored position; a
            ' non-numeric entry makes CShort fail, and that move is skipped.
            ClassTree.MoveColumn(iDisplayColumn, CShort(sa(ii - 1)))
        Next ii

        ' The default widths are 200 for column 0, COL_DFLT_WIDTH for columns 1 to 3 and 0
        ' (unchecked) for columns 4 to 6, which makes seven entries for indices 0 to 6.
        s = "200;"
        s = s & CStr(COL_DFLT_WIDTH) & ";"
        s = s & CStr(COL_DFLT_WIDTH) & ";"
        s = s & CStr(COL_DFLT_WIDTH) & ";"
        s = s & "0;"
        s = s & "0;"
        s = s & "0"
        Dim strWidths As String
        Dim sw() As String
        strWidths = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ColumnWidth", s)
        sw = Split(strWidths, ";")
        ' Fewer than seven stored widths means the whole default string is used.
        If (UBound(sw) < 6) Then
            sw = Split(s, ";")
        End If

        'initialize column width
        For ii = 0 To 6
            iWidth = CInt(sw(ii))
            ' COL_Width never keeps zero or a negative value, since such entries become
            ' COL_DFLT_WIDTH. The raw value in sw still decides the tool state below.
            If (iWidth <= 0) Then
                iWidth = COL_DFLT_WIDTH
            End If
            COL_Width(ii) = iWidth
        Next ii

        'initialize class tree 1st column width
        ClassTree.set_ColumnWidth(0, COL_Width(0))

        'initialize columns checked-ness
        m_bIgnoreToolEvents = True
        ' This loop runs with m_bIgnoreToolEvents True. A stored width of exactly 0 unchecks the
        ' tool, and any other value, negative included, checks it.
        For ii = 1 To 6
            oTool = CType(utmMain.Tools("Col_" & CStr(ii)), StateButtonTool)
            iWidth = CInt(sw(ii))
            If (iWidth = 0) Then
                oTool.Checked = False
            Else
                oTool.Checked = True
            End If
            ' ChangeClassTreeCols receives the raw stored width, not the corrected COL_Width
            ' value, so a 0 is passed through.
            ChangeClassTreeCols(ii, iWidth)
        Next ii

        ' This line is reached even when a line above failed, because Resume Next continues with
        ' the next statement, so the flag is always cleared.
        m_bIgnoreToolEvents = False
    End Sub
    ''' <summary>
    ''' Writes the display order of columns 1 to 6 and the widths of columns 0 to 6 as semicolon
    ''' lists, in the format InitializeProjectViewOptions reads back.
    ''' </summary>
    Private Sub SaveProjectViewOptions()
        Dim ii As Integer
        Dim s As String

        On Error Resume Next
        ' With fewer than seven columns the lists would be incomplete, so nothing is saved and the
        ' previous registry values remain.
        If (ClassTree.Columns < 7) Then Exit Sub

        'save column positions
        s = ""
        For ii = 1 To 6
            s &= CStr(ClassTree.get_DisplayColumn(CShort(ii))) & ";"
        Next ii
        ' Mid drops the trailing semicolon; six order entries then split to UBound 5 and seven
        ' widths to UBound 6, which is what the load checks require.
        s = Mid(s, 1, Len(s) - 1)
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ColumnSequence", s)

        'save column widths
        s = ""
        For ii = 0 To 6
            s &= CStr(ClassTree.get_ColumnWidth(CShort(ii))) & ";"
        Next ii
        s = Mid(s, 1, Len(s) - 1)
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ColumnWidth", s)

    End Sub

    ''' <summary>
    ''' The dialog opens at the given coordinates. A result of Nothing means the user chose no
    ''' folder, and a missing directory gets a message worded by doc type.
    ''' </summary>
    Private Sub OnLoadTestFolder(ByVal nDlgGetFolderLeft As Integer, ByVal nDlgGetFolderTop As Integer)
        Dim dlgTestFolder As New dlgGetFolder
        Dim oTestFolder As clsTestFolder

        dlgTestFolder.SetPositionStartup(nDlgGetFolderLeft, nDlgGetFolderTop)

        dlgTestFolder.Mode = dlgGetFolder.eMode.modeTestDir
        oTestFolder = dlgTestFolder.GetFolder(FrmMainResources.frmMain_lng.TOOLTIP_OpenTestFolder, m_RecentTestFolder, Me, m_Project.FolderingEnabled)
        If (oTestFolder Is Nothing) Then Exit Sub
        If Not System.IO.Directory.Exists(oTestFolder.Path) Then
            If (oTestFolder.DocType = clsTestFolder.eFileType.ftXFD) Then
                MsgBox(FrmMainResources.frmMain_lng.ERROR_XFolderDoesNotExist, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Else
                MsgBox(FrmMainResources.frmMain_lng.ERROR_FolderDoesNotExist, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            End If
        Else
            ' The folder is pushed here and again inside LoadTestFolder; the second push finds it
            ' by path at index 0 and leaves the order unchanged.
            PushRecentTestFolder(oTestFolder)
            Try
                ' LoadTestFolder reports its own errors; this Catch covers anything that still
                ' escapes, and it restores the cursor before showing the error.
                Me.Cursor = Cursors.WaitCursor
                LoadTestFolder(oTestFolder)
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(ex, "", "", False)
            End Try
        End If
        Return
    End Sub

    Private Sub FillSelectionListFromSelection()
        ' The current class name is cleared before the file list is refilled from the selection.
        SetCurrentClassName("", 0)
        CtlFileLists.FillSelectionListFromSelection()
        Return
    End Sub

    Private Sub FillSelectionListFromClustering()
        ' Like the selection variant, but the file list mode is also switched to the selection
        ' source afterwards.
        SetCurrentClassName("", 0)
        CtlFileLists.FillSelectionListFromClustering()
        SetFileListMode(DocViewerSource.DocViewerFromSelection)
        Return
    End Sub

    Private Sub EnableTestValidationTool(ByVal bEnable As Boolean)
        ' The toolbar entry and the popup entry are enabled or disabled together.
        Me.utmMain.Tools("TestValidation").SharedProps.Enabled = bEnable
        Me.utmMain.Tools("popTestValidation").SharedProps.Enabled = bEnable
        Return
    End Sub

    Private Sub EnableTestVerificationTool(ByVal bEnable As Boolean)
        Me.utmMain.Tools("TestVerification").SharedProps.Enabled = bEnable
        Return
    End Sub


    ''' <summary>
    ''' The viewer is cleared and the folder loaded only when the path is non-empty. The file list
    ''' mode switch and the LastTestFolder update run for any path.
    ''' </summary>
    Private Sub LoadTestFolder(ByVal TestFolder As clsTestFolder)
        Dim bEnable As Boolean

        Try
            Me.Cursor = Cursors.WaitCursor

            DisplayStatusMessage(FrmMainResources.frmMain_lng.MESSAGE_Loading)

            If TestFolder.Path.Length > 0 Then
                If Not m_DocViewer Is Nothing Then
                    m_DocViewer.Clear()
                End If

                CtlFileLists.LoadTestFolder(TestFolder)
                If (CtlFileLists.XRootFolder IsNot Nothing) Then
                    ' The validation and verification tools are enabled only when the file list
                    ' has an X root folder and a project file name is set.
                    bEnable = m_ProjectFilename IsNot Nothing
                    EnableTestValidationTool(bEnable)
                    EnableTestVerificationTool(bEnable)
                Else
                    EnableTestValidationTool(False)
                    EnableTestVerificationTool(False)
                End If
                PushRecentTestFolder(TestFolder)
            End If

            ' The mode is set only when it differs, which avoids a needless switch.
            If (CtlFileLists.FileListSource <> DocViewerSource.DocViewerFromXFolder) Then
                SetFileListMode(DocViewerSource.DocViewerFromXFolder)
            End If
            DisplayStatusMessage("")
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            DisplayStatusMessage("")
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

        ' This runs outside the Try, so the folder is recorded on the project even when loading
        ' failed.
        If Not m_Project Is Nothing Then
            m_Project.LastTestFolder = TestFolder.ToString
        End If

        Return
    End Sub


    ''' <summary>
    ''' Moves a reference set to slot 0. If no entry matches, iy stays 9, so slots 0 to 8 shift down
    ''' and slot 9 is dropped. If it is found at 3, slots 2, 1 and 0 move to 3, 2 and 1. A match
    ''' needs both the same path and equal extensions, and without an early exit the last match
    ''' wins.
    ''' </summary>
    Private Sub PushRecentRefSet(ByVal pRefSet As clsTestFolder)
        Dim ix As Integer
        Dim iy As Integer = 9

        For ix = 0 To 9
            If Not m_RecentRefSet(ix) Is Nothing Then
                If (m_RecentRefSet(ix).Path = pRefSet.Path) AndAlso (m_RecentRefSet(ix).AreExtensionsEqual(pRefSet)) Then
                    'refset was found in recent ones. Place it first
                    iy = ix
                    pRefSet = m_RecentRefSet(ix)    'but the item will point the same object after swap
                End If
            End If
        Next

        For ix = iy - 1 To 0 Step -1
            m_RecentRefSet(ix + 1) = m_RecentRefSet(ix)
        Next
        m_RecentRefSet(0) = pRefSet
        Return
    End Sub
    ''' <summary>
    ''' Same push as PushRecentRefSet, but the match is on path only, the loop stops at the first
    ''' hit, and the new object replaces the stored one. The file list is then told the current
    ''' folder and the menu is rebuilt.
    ''' </summary>
    Private Sub PushRecentTestFolder(ByVal pFolder As clsTestFolder)
        Dim ix As Integer
        Dim iy As Integer = 9

        For ix = 0 To 9
            If Not m_RecentTestFolder(ix) Is Nothing Then
                If m_RecentTestFolder(ix).Path = pFolder.Path Then
                    iy = ix
                    Exit For
                End If
            End If
        Next
        For ix = iy - 1 To 0 Step -1
            m_RecentTestFolder(ix + 1) = m_RecentTestFolder(ix)
        Next
        m_RecentTestFolder(0) = pFolder

        CtlFileLists.SetCurrentTestFolder(pFolder)

        UpdateRecentTestFolderMenu()
        Return
    End Sub
    ''' <summary>
    ''' Each filled slot is written with ToString under RecentRefSet0 to RecentRefSet9. For an empty
    ''' slot the key is read with "-1" as the missing-key default, and it is deleted only if it
    ''' holds a value other than "" or "-1".
    ''' </summary>
    Private Sub SaveRecentRefSet()
        Dim ix As Integer
        Dim pFolder As clsTestFolder
        Dim sRegValue As String

        For ix = 0 To 9
            pFolder = m_RecentRefSet(ix)
            If (pFolder IsNot Nothing) Then
                Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "RecentRefSet" & CStr(ix), pFolder.ToString)
            Else
                Try
                    sRegValue = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "RecentRefSet" & CStr(ix), "-1")
                    If sRegValue <> "" And sRegValue <> "-1" Then
                        Registry.Instance.DeleteUserSettings(REG_ROOT, REG_SEC_SETTINGS, "RecentRefSet" & CStr(ix))
                    End If
                Catch ex As Exception
                    'do not report any error. this happens when registry is broken
                End Try
            End If
        Next ix
        Return
    End Sub
    ''' <summary>
    ''' Same scheme as SaveRecentRefSet, under the RecentFolder0 to RecentFolder9 keys.
    ''' </summary>
    Private Sub SaveRecentTestFolder()
        Dim ix As Integer
        Dim sRegValue As String
        Dim pFolder As clsTestFolder

        For ix = 0 To 9
            pFolder = m_RecentTestFolder(ix)
            If (Not pFolder Is Nothing) Then
                Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "RecentFolder" & CStr(ix), pFolder.ToString)
            Else
                Try
                    sRegValue = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "RecentFolder" & CStr(ix), "-1")
                    If sRegValue <> "" And sRegValue <> "-1" Then
                        Registry.Instance.DeleteUserSettings(REG_ROOT, REG_SEC_SETTINGS, "RecentFolder" & CStr(ix))
                    End If
                Catch ex As Exception
                    'do not report any error. this happens when registry is broken
                End Try
            End If
        Next ix
        Return
    End Sub
    ''' <summary>
    ''' FileIndex is a slot from 0 to 9 whose entry must not be Nothing. If the directory is gone or
    ''' loading fails, the entry is removed by shifting later slots up: for index 2, slot 3 moves to
    ''' 2 and so on up to 9 into 8, and slot 9 is cleared.
    ''' </summary>
    Private Sub OnRecentTestFolder(ByVal FileIndex As Integer)
        Dim bFolderExists As Boolean = True
        If Not System.IO.Directory.Exists(m_RecentTestFolder(FileIndex).Path) Then
            bFolderExists = False
            If m_RecentTestFolder(FileIndex).DocType = clsTestFolder.eFileType.ftXFD Then
                MessageBox.Show(FrmMainResources.frmMain_lng.ERROR_FolderFileDoesntExistAnymore, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(FrmMainResources.frmMain_lng.ERROR_FolderDoesntExistAnymore, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        If bFolderExists Then
            Try
                ' The stored doc type is reset to automatic detection before loading.
                m_RecentTestFolder(FileIndex).DocType = clsTestFolder.eFileType.ftAuto
                LoadTestFolder(m_RecentTestFolder(FileIndex))
            Catch ex As Exception
                ' The entry is removed as in the missing-folder case; the cursor is reset here
                ' because the error bypassed the cursor reset after loading.
                Dim n As Integer
                For n = FileIndex To 8
                    m_RecentTestFolder(n) = m_RecentTestFolder(n + 1)
                Next
                m_RecentTestFolder(9) = Nothing
                UpdateRecentTestFolderMenu()
                Me.Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(ex, "", "", False)
            End Try
        Else
            Dim n As Integer
            For n = FileIndex To 8
                m_RecentTestFolder(n) = m_RecentTestFolder(n + 1)
            Next
            m_RecentTestFolder(9) = Nothing
            UpdateRecentTestFolderMenu()
        End If
        Return
    End Sub


    ''' <summary>
    ''' Compacts the stored entries into the front slots: with keys 0 and 2 set and key 1 empty,
    ''' slots 0 and 1 are filled. Here ir advances only on a non-empty key, and an empty key clears
    ''' slot ir.
    ''' </summary>
    Private Sub InitializeRecentRefSet()
        Dim ix As Integer
        Dim ir As Integer

        ir = 0
        For ix = 0 To 9
            Dim sPathNExt As String
            sPathNExt = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "RecentRefSet" & CStr(ix), "")
            If Len(sPathNExt) > 0 Then
                m_RecentRefSet(ir) = New clsTestFolder(sPathNExt) 'new clsTestFolder(sPathNExt) using Path attribute and Format for path and filter
                ir += 1
            Else
                m_RecentRefSet(ir) = Nothing
            End If
        Next ix

        Return
    End Sub
    Private Sub InitializeRecentTestFolder()
        Dim ix As Integer
        Dim ir As Integer

        ir = 0
        For ix = 0 To 9
            Dim sPathNExt As String
            sPathNExt = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "RecentFolder" & CStr(ix), "")
            If Len(sPathNExt) > 0 Then

                ' Only values containing ";" or "|" are accepted. Other values are deleted from
                ' the registry and take no slot.
                If sPathNExt.IndexOfAny(New Char() {";"c, "|"c}) >= 0 Then
                    m_RecentTestFolder(ir) = New clsTestFolder(sPathNExt) 'new clsTestFolder(sPathNExt) using Path attribute and Format for path and filter
                    m_RecentTestFolder(ir).DocType = clsTestFolder.eFileType.ftAuto
                    ir += 1
                Else
                    DeleteSetting(REG_ROOT, REG_SEC_SETTINGS, "RecentFolder" & CStr(ix))
                    m_RecentTestFolder(ir) = Nothing
                End If
            Else
                m_RecentTestFolder(ir) = Nothing
            End If
        Next ix

        UpdateRecentTestFolderMenu()
        Return
    End Sub

    ''' <summary>
    ''' Each RecentFolder tool is shown for a filled slot and captioned with its prefix and path.
    ''' ftXFD entries stay visible only when the project has foldering enabled. The parent menu's
    ''' state depends only on slot 0, since the lists fill from the front.
    ''' </summary>
    Private Sub UpdateRecentTestFolderMenu()
        Dim ix As Integer
        Dim pFolder As clsTestFolder
        Dim s As String
        Dim sName As String

        For ix = 0 To 9
            pFolder = m_RecentTestFolder(ix)
            sName = "RecentFolder" & ix.ToString
            If pFolder Is Nothing Then
                Me.utmMain.Tools.Item(sName).SharedProps.Visible = False
            Else
                Me.utmMain.Tools.Item(sName).SharedProps.Visible = True
                If pFolder.DocType = clsTestFolder.eFileType.ftXFD Then
                    Me.utmMain.Tools.Item(sName).SharedProps.Visible = m_Project.FolderingEnabled
                    s = pFolder.Path
                Else
                    s = pFolder.Path
                End If
                Me.utmMain.Tools.Item(sName).SharedProps.Caption = m_RecProjMenuPrefix(ix) & s
            End If
        Next ix
        If m_RecentTestFolder(0) Is Nothing Then
            Me.utmMain.Tools.Item("Recent Test Folder").SharedProps.Enabled = False
            CtlFileLists.NoRecentTestFolder = False
        Else
            Me.utmMain.Tools.Item("Recent Test Folder").SharedProps.Enabled = True
            CtlFileLists.NoRecentTestFolder = True
        End If
        Return
    End Sub

#End Region

#Region "Event handlers"

    ' keep form hidden while loading, initialize layout on first activation
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' While the form is loading, every activation hides it again. After loading, the first
        ' activation runs InitializeApplicationSettings once, guarded by m_bLayoutInitialized.
        If m_bDuringFormLoad Then
            Me.Hide()
        ElseIf Not m_bLayoutInitialized Then
            InitializeApplicationSettings()

            m_bLayoutInitialized = True

        End If
    End Sub

    ''' <summary>
    ''' Each save step has its own Try with an empty Catch, so one failure does not stop the later
    ''' steps and nothing is reported. All settings are saved before the project and object
    ''' references are released.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            SaveClassifySettings()
        Catch ex As Exception
        End Try

        Try
            SaveRecentProjects()
        Catch ex As Exception
        End Try

        Try
            SaveRecentTestFolder()
        Catch ex As Exception
        End Try
        Try
            SaveRecentRefSet()
        Catch ex As Exception
        End Try


        Try
            SaveFormsLayout()
        Catch ex As Exception
        End Try

        Try
            SaveProjectViewOptions()
        Catch ex As Exception
        End Try

        Try
            SaveDocViewer()
        Catch ex As Exception
        End Try

        Try
            SaveApplicationSettings()
        Catch ex As Exception
        End Try


        Try
            ' If m_Script is Nothing, the Close call throws a NullReferenceException, which is
            ' swallowed here.
            m_Script.Close()
            m_Script = Nothing
        Catch ex As Exception
        End Try

        Try
            If Not m_Project Is Nothing Then
                m_Project.Clear()
            End If
            m_Project = Nothing
            m_LearnsetFDS = Nothing
            m_FDSEvent = Nothing
            m_DocViewer = Nothing
            m_ViewerControl = Nothing
            m_SepViewer = Nothing
            m_ValidateFolder = Nothing
            m_oCurrentDocNode = Nothing
            m_SelectedFolderDef = Nothing
        Catch ex As Exception
        End Try
        Try
            ' A new PDF document object is created only to call StopPDFLibEngineGracefully.
            Dim oPdfApp As New Galtarix.Cascade.Image.PDFDocument.CscPDFDocumentClass
            oPdfApp.StopPDFLibEngineGracefully()
        Catch ex As Exception
        End Try

        ' This flag is set last, after every cleanup step, whether or not any of them failed.
        g_ClosingApplication = True
    End Sub

#End Region
End Class
