' Gathers a set of the main window's handlers and helpers that act on the loaded project in
' m_Project and on the current selections (m_SelectedClass, m_SelectedFolderDef,
' m_destExceptionItem and the file list control). Covered are page rotation sync between viewer
' and XDocument, class tooltips, colour refresh, menu item enabling before dropdowns,
' re-recognizing a document, the script variable, resource and project property dialogs, password
' prompts with the status bar lock icon, a locator upgrade pass, and collecting selected folders
' and documents. Handlers that change project content finish by calling ProjectModified so the
' project is flagged as changed.
#Region " Imports "

Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.AxStat
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Memphis.Forms
Imports Galtarix
Imports Galtarix.Mailroom
Imports Galtarix.Mailroom.Common
Imports Microsoft.Win32
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinChart
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Memphis.FR

#End Region

Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Fields "

#End Region

#Region " Language "

    Private Sub ShowLanguageDialog()
        ' The dialog is disposed as soon as DisplayLanguageDialog returns, so each call builds a
        ' fresh instance.
        Dim dlgSelectLanguage As Galtarix.Shared.dlgSelectLanguage = New Galtarix.Shared.dlgSelectLanguage

        dlgSelectLanguage.DisplayLanguageDialog( _
            Me, _
            "SOFTWARE\Galtarix\Transformation\4.0\Languages", _
            "SOFTWARE\Galtarix\Transformation\4.0", _
            MsgBoxTitle, _
            m_IOEM.ShowLanguageLink)

        dlgSelectLanguage.Dispose()
    End Sub

#End Region

#Region " Rotation Handler "

    ' Handle request to rotate page in display
    Public Sub OnPageRecognizingRotate(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, _
                     ByVal Index As Integer, _
                     ByVal Rotation As Galtarix.Memphis.FR.MpsRotationType, _
                     ByRef bRotated As Boolean, _
                     ByRef bCancel As Boolean)
        ' A request without rotation leaves the page, the flags and the project untouched.
        If Rotation = MpsRotationType.rotationNone Then
            Exit Sub
        End If
        Dim bReverse As Boolean = False
        Dim rotType As CscXDocRotationTypeEnum
        Dim reverseTyp As CscXDocRotationTypeEnum
        Dim oldXDocRotationType As CscXDocRotationTypeEnum
        ' The page's current Rotation value is kept so it can be put back exactly if the rotation
        ' is canceled below.
        oldXDocRotationType = XDoc.CDoc.Pages.ItemByIndex(Index).Rotation
        ' The page is turned by the complement of the viewer's rotation and reverseTyp holds the
        ' turn that undoes it; for a viewer rotation90 the page gets Rotate(270) and a cancel
        ' applies Rotate(90), giving a full turn back. A value outside the three cases leaves
        ' bReverse False, so the page is not turned but the event is still raised.
        Select Case Rotation
            Case MpsRotationType.rotation90
                bReverse = True
                rotType = CscXDocRotationTypeEnum.eCscXDocRotationType270
                reverseTyp = CscXDocRotationTypeEnum.eCscXDocRotationType90
            Case MpsRotationType.rotation270
                bReverse = True
                rotType = CscXDocRotationTypeEnum.eCscXDocRotationType90
                reverseTyp = CscXDocRotationTypeEnum.eCscXDocRotationType270
            Case MpsRotationType.rotation180
                bReverse = True
                rotType = CscXDocRotationTypeEnum.eCscXDocRotationType180
                reverseTyp = CscXDocRotationTypeEnum.eCscXDocRotationType180
        End Select
        ' Set the rotation of the xdoc page
        If bReverse Then
            ' The page is rotated before the event is raised, so the project's handlers see the
            ' already rotated page.
            XDoc.CDoc.Pages.ItemByIndex(Index).Rotate(rotType)
        End If
        ' bDoSave is filled by RaiseEventRotateXDocPage through its ByRef parameter.
        Dim bDoSave As Boolean

        ' Now save the xdoc using information in the configuration
        m_Project.RaiseEventRotateXDocPage(CscAutoRotation.euserInvoked, XDoc, Index, Rotation, bCancel, bDoSave)
        ' Do not rotate image
        If bCancel Then
            ' Either because the user was ask and said no
            ' Or the rotation failed
            If bReverse Then
                ' Undoing the turn and then restoring the stored Rotation value returns the page
                ' to its state from before this call.
                XDoc.CDoc.Pages.ItemByIndex(Index).Rotate(reverseTyp)
                XDoc.CDoc.Pages.ItemByIndex(Index).Rotation = oldXDocRotationType
            End If
            bRotated = False
        Else
            If bDoSave Then
                ' When the event reports a save, the page Rotation is reset to 0 instead of
                ' keeping the applied turn.
                XDoc.CDoc.Pages.ItemByIndex(Index).Rotation = 0
            End If
            bRotated = True
        End If


    End Sub

    Private Sub m_Project_XDocPageRotated(ByVal RotationBy As Galtarix.Cascade.Project.CscAutoRotation, _
                                          ByVal pXDoc As Galtarix.Cascade.XDoc.CscXDocument, _
                                          ByVal PageNr As Integer, _
                                          ByVal RotationType As Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum, _
                                          ByRef vbRotatedOnDisk As Boolean)

        ' Only the affected page image in the viewer is redrawn; vbRotatedOnDisk is reported back
        ' as False to the caller.
        m_ViewerControl.RefreshImage(PageNr)
        vbRotatedOnDisk = False

    End Sub

#End Region 'Rotation Handler

#Region " Class Tooltip "

    Private Sub ClassTree_ToolTipCell(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ToolTipCellEvent) _
    Handles ClassTree.ToolTipCell

        ' get tooltip information for class, show redirection class if set
        If (e.itemIndex < 1) Or (e.column > 0) Then
            e.text = ""
        Else
            Dim tmpClass As CscClass
            ' The class is found by the text shown in column 0, so the displayed cell text must
            ' match a class name in m_Project.
            tmpClass = m_Project.ClassByName(ClassTree.CellText(e.itemIndex, 0))
            ' An unknown class name or a RedirectionClassId of 0 means no redirection, so no
            ' tooltip is shown.
            If tmpClass Is Nothing OrElse tmpClass.RedirectionClassId = 0 Then
                e.text = ""
            Else
                e.text = String.Format(FrmMainResources.frmMain_lng.TOOLTIP_Redirection, GetClassNameById(tmpClass.RedirectionClassId))
            End If
        End If

    End Sub

#End Region

#Region " Color "

    Private Sub frmMain_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.SystemColorsChanged

        ' Colours are reapplied whenever the system colour scheme changes, so the panels follow a
        ' theme switch made while the window is open.
        ColorizeStuff()

    End Sub

    Private Sub ColorizeStuff()

        ' Both splitters and both panels share SPLITTER_BACK_COLOR, so the left area and the fill
        ' area blend into one background.
        Splitter1.BackColor = SPLITTER_BACK_COLOR
        Splitter3.BackColor = SPLITTER_BACK_COLOR
        Panel_Left.BackColor = SPLITTER_BACK_COLOR
        Panel_frmMain_Fill.BackColor = SPLITTER_BACK_COLOR

        ' The header labels are redrawn through RefreshUltraLabel rather than given a colour
        ' directly.
        RefreshUltraLabel(lblHeaderClasses)
        RefreshUltraLabel(lblHeaderResultMatrix)

    End Sub

#End Region

#Region " Header Labels "

    Private Sub lblHeaderClasses_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lblHeaderClasses.SystemColorsChanged

        ' Each header label also reacts to its own SystemColorsChanged event, so it is refreshed
        ' even when the form-level handler does not reach it.
        RefreshUltraLabel(lblHeaderClasses)

    End Sub

    Private Sub lblHeaderResultMatrix_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles lblHeaderResultMatrix.SystemColorsChanged

        RefreshUltraLabel(lblHeaderResultMatrix)

    End Sub

#End Region

#Region " Separation Viewer "

    Private Sub m_SepViewer_Closed(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles m_SepViewer.Closed

        ' The viewer is released from the form's owned forms before disposal; setting the field to
        ' Nothing lets later code test whether a separation viewer is open.
        RemoveOwnedForm(m_SepViewer)
        m_SepViewer.Dispose()
        m_SepViewer = Nothing

    End Sub

    Private Sub m_SepViewer_PageChanged(ByVal Index As Integer) _
    Handles m_SepViewer.PageChanged

        'Let the document viewer jump to the selected page.
        m_DocViewer.DisplayXDocPage(Index, False)

    End Sub

#End Region

#Region " Validation Changed "

    Private Sub CtlValidationRules_Changed() _
        Handles CtlValidationRules.Changed

        ' All four rule editors report edits the same way: any change only marks the project as
        ' modified.
        ProjectModified()

    End Sub

    Private Sub CtlDocumentReviewRules_Changed() _
    Handles CtlDocumentReviewRules.Changed

        ProjectModified()

    End Sub

    Private Sub CtlFolderValidationRules_Changed() _
        Handles CtlFolderValidationRules.Changed

        ProjectModified()

    End Sub

    Private Sub CtlDocReviewFolderRules_Changed() _
        Handles CtlDocReviewFolderRules.Changed

        ProjectModified()

    End Sub

#End Region

#Region " Main Menu "

    Private Sub utmMain_BeforeToolDropdown(ByVal sender As Object, ByVal e As BeforeToolDropdownEventArgs) _
    Handles utmMain.BeforeToolDropdown

        ' Menu items are enabled or disabled right before their menu opens, so they always reflect
        ' the current selection instead of being updated on every selection change.
        Dim bFound As Boolean = False

        If e.Tool.Key = "CMenuClasses" Or e.Tool.Key = "Templates" Then
            If Not m_SelectedClass Is Nothing Then
                ' Delete Validation Form is enabled only when a class is selected and has a local
                ' validation form.
                If HasLocalValidationForm(m_SelectedClass) Then
                    bFound = True
                Else
                    bFound = False
                End If
            Else
                bFound = False
            End If
            utmMain.Tools("Delete Validation Form").SharedProps.Enabled = bFound

        ElseIf e.Tool.Key = "CMenuFolders" Or e.Tool.Key = "CMenuProjectFolder" Then
            If Not m_SelectedFolderDef Is Nothing Then
                ' Delete Folder Validation Panel is enabled only when a folder definition is
                ' selected and has its own LocalFolderValidationPanel.
                If m_SelectedFolderDef.LocalFolderValidationPanel Is Nothing Then
                    bFound = False
                Else
                    bFound = True
                End If
            Else
                bFound = False
            End If
            utmMain.Tools("Delete Folder Validation Panel...").SharedProps.Enabled = bFound

        ElseIf e.Tool.Key = "Project" Or e.Tool.Key = "CMenuProject" Then
            ' Class level thresholds can be edited only once the project contains at least one
            ' class.
            utmMain.Tools("ClassLevelThresholds").SharedProps.Enabled = IIf(m_Project.ClassCount > 0, True, False)

        ElseIf e.Tool.Key = "ctxResultMenu" Then
            'Benchmark Exception 

            Dim ExistMatrixItem As Boolean = False
            ' When AllowedInsertMatrixException returns True, all three benchmark exception items
            ' end up disabled and ExistMatrixException is not called.
            Dim NoAllowedInsertEx As Boolean = AllowedInsertMatrixException()
            ' A diagonal cell is one whose source and destination class are the same.
            Dim bIsDiagonal As Boolean = (m_destExceptionItem.SourceClassID.Equals(m_destExceptionItem.DestinationClassID))
            If Not NoAllowedInsertEx Then ExistMatrixItem = ExistMatrixException(m_destExceptionItem.SourceClassID, m_destExceptionItem.DestinationClassID)
            ' A valid exception needs a non-diagonal cell without an existing exception, while an
            ' unconfident one is also allowed on the diagonal and Remove needs an existing
            ' exception; for source and destination both 5 with no exception, only the unconfident
            ' item is enabled.
            utmMain.Tools("Add benchmark exception (valid)").SharedProps.Enabled = (Not NoAllowedInsertEx) And (Not ExistMatrixItem) And (Not bIsDiagonal)
            utmMain.Tools("Add benchmark exception (unconfident)").SharedProps.Enabled = (Not NoAllowedInsertEx) And (Not ExistMatrixItem)
            utmMain.Tools("Remove benchmark exception").SharedProps.Enabled = (Not NoAllowedInsertEx) And (ExistMatrixItem)

        End If

    End Sub

#End Region

#Region " Read Doc Node "

    Private Sub CtlFileLists_ReadDocNode(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, _
                ByVal ProfileId As Integer) _
        Handles CtlFileLists.ReadDocNode

        ' Nothing is recognized for a missing document info or one whose classification failed.
        If oXDocInfo Is Nothing Then Exit Sub
        If oXDocInfo.InitMode = CscXDocInfoInitMode.eCscXDocInfoInfoInitModeClassificationFailed Then Exit Sub
        ' A profile id of -1 stands for no chosen profile and is replaced by the project's default
        ' recognition profile.
        If ProfileId = -1 Then
            ProfileId = m_Project.RecogProfiles.DefaultProfileIdPr
        End If
        ReadDocNode(oXDocInfo.XDocument, ProfileId)

    End Sub

    Private Sub ReadDocNode(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal ProfileId As Integer)

        Dim strCurFilePath As String
        Dim frp As Galtarix.Memphis.FR.IMpsPageRecogProfile

        ' The profile must exist in the project's profile list; an unknown id shows a message and
        ' stops before any file access.
        frp = m_Project.RecogProfiles.ItemByID(ProfileId)
        If frp Is Nothing Then
            MsgBox("Profile not found for id " & ProfileId.ToString)
            Exit Sub
        End If
        strCurFilePath = XDoc.FileName

        'Invalid XDoc path? Create a path based on the first sourcefile file name
        If Len(strCurFilePath) = 0 OrElse strCurFilePath.ToLower.EndsWith("xdoc.xdc") Then
            strCurFilePath = XDoc.CDoc.SourceFiles.ItemByIndex(0).FileName
            Dim index As Integer = strCurFilePath.LastIndexOf(".")
            If index = -1 Then
                strCurFilePath += ".xdc"
            Else
                strCurFilePath = strCurFilePath.Substring(0, index) & ".xdc"
            End If
        End If

        'If the XDoc already holds OCR results ask if they may be overwritten.
        'If we can not write to the given path, the user
        'should receive a messagebox to tell him
        'not to try it again.
        If Not Galtarix.Locator.modFiles.IsPathWriteable(strCurFilePath) Then
            MsgBox(FrmMainResources.frmMain_lng.ERROR_DirWriteProtected, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
        Else

            ' Only existing words in the first representation count as earlier OCR results that
            ' need confirmation before being replaced.
            If XDoc.Representations.Count > 0 Then
                If XDoc.Representations.ItemByIndex(0).Words.Count > 0 Then
                    If MessageBox.Show(FrmMainResources.frmMain_lng.MESSAGE_OverwriteOCR, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' The document is saved under the new path before recognition, so its results are tied
            ' to that file.
            If XDoc.FileName <> strCurFilePath Then
                XDoc.FileName = strCurFilePath
                XDoc.Save()
            End If

            ' The wait cursor covers the OCR run, which blocks the window until OCRXdoc returns.
            Me.Cursor = Cursors.WaitCursor
            ' Since it is possible to call ReadDocNode from a selected leaf in the class tree the recog profiles can be stored offline 
            ' In this case the default profile will be used.
            OCRXdoc(XDoc, frp, m_Project.RecogProfiles)
            ' Page images are unloaded after recognition so they are not held in memory once OCR
            ' is done.
            XDoc.CDoc.UnloadImages()
            Me.Cursor = Cursors.Default
        End If ' Overwrite existing XDoc

    End Sub

#End Region

#Region " Script Resources and Variables "

    Private Sub OnScriptVariables()
        Dim dlgFrmScriptVarEditor As New frmScriptVariablesEditor()

        AddOwnedForm(dlgFrmScriptVarEditor)
        ' Display returns True when the user accepted changes; only then is the project flagged as
        ' modified.
        If dlgFrmScriptVarEditor.Display(m_Project, frmScriptVariablesEditor.DisplayMode.ModeVariables) Then
            ProjectModified()
        End If

        RemoveOwnedForm(dlgFrmScriptVarEditor)
        dlgFrmScriptVarEditor.Dispose()
        dlgFrmScriptVarEditor = Nothing

    End Sub

    Private Sub OnScriptResources()
        Dim dlgFrmScriptVarEditor As New frmScriptVariablesEditor()

        AddOwnedForm(dlgFrmScriptVarEditor)
        ' Same dialog class as for script variables, opened in resources mode; the owned form is
        ' attached only for the time it is displayed.
        If dlgFrmScriptVarEditor.Display(m_Project, frmScriptVariablesEditor.DisplayMode.ModeResources) Then
            ProjectModified()
        End If

        RemoveOwnedForm(dlgFrmScriptVarEditor)
        dlgFrmScriptVarEditor.Dispose()
        dlgFrmScriptVarEditor = Nothing

    End Sub

    Private Sub OnProjectProperties()
        Dim ProjectProperties As New Galtarix.ProjectExtension.frmProjectProperties()
        ' The status bar icon is updated only when the properties dialog reports a change, because
        ' password settings may have been altered there.
        If ProjectProperties.Display(m_Project) Then

            ' A key icon means a write password is set and has been entered, a lock means it is
            ' set but not entered, and no icon means there is no write password.
            If m_Project.HasWritePassword Then
                If m_Project.WritePasswordEntered Then
                    DisplayKeyIcon()
                Else
                    DisplayLockIcon()

                End If
            Else
                DisplayNoIcon()
            End If

            ProjectModified()
        End If

        ProjectProperties.Dispose()
        ProjectProperties = Nothing

    End Sub

#End Region

#Region " File List Menu "

    Private Sub utmFileList_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) _
        Handles utmFileList.ToolClick

        ' Each menu key picks the source shown in the file list; keys not listed here are ignored.
        Select Case e.Tool.Key
            Case "Training Set (Classification)"
                SetFileListMode(modMain.DocViewerSource.DocViewerFromTrainset)
            Case "Training Set (Extraction)"
                SetFileListMode(modMain.DocViewerSource.DocViewerFromExtrationTrainset)
            Case "Selection"
                SetFileListMode(modMain.DocViewerSource.DocViewerFromSelection)
            Case "My New Samples"
                SetFileListMode(modMain.DocViewerSource.DocViewerFromMyNewSamples)
            Case "TestXFolder"
                SetFileListMode(modMain.DocViewerSource.DocViewerFromXFolder)
        End Select

    End Sub

#End Region

#Region " Passwords "

    Private Sub m_Project_AskForReadPassword( _
        ByRef strReadPassword As String, _
        ByRef bCancel As Boolean) Handles m_Project.AskForReadPassword

        ' The flag is reset before the prompt and then set from bCancel, so it always reflects
        ' only the latest read password request.
        m_bReadPasswordCanceled = False

        strReadPassword = Galtarix.ProjectExtension.ProjectExt.GetReadPassword(bCancel)
        m_bReadPasswordCanceled = bCancel
    End Sub

    Private Sub m_Project_AskForWritePassword( _
               ByRef strWritePassword As String, _
               ByRef bCancel As Boolean) Handles m_Project.AskForWritePassword

        ' Unlike the read prompt, a canceled write prompt is passed back only through bCancel and
        ' not stored in any field.
        strWritePassword = Galtarix.ProjectExtension.ProjectExt.GetWritePassword(bCancel)
    End Sub

#End Region

#Region " Lock Status Icon "

    Private Sub DisplayLockIcon()
        Dim locked As System.Drawing.Icon

        ' The icon comes from a resource embedded in the running assembly; only the tooltip text
        ' distinguishes this from DisplayLockIcon2.
        locked = New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Galtarix.ProjectBuilder.Security_32_16.ico"))
        StatusBarPanel1.Icon = locked
        StatusBarPanel1.ToolTipText = FrmMainResources.frmMain_lng.WARNING_Locked

    End Sub

    Private Sub DisplayLockIcon2()
        Dim locked As System.Drawing.Icon

        locked = New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Galtarix.ProjectBuilder.Security_32_16.ico"))
        StatusBarPanel1.Icon = locked
        StatusBarPanel1.ToolTipText = FrmMainResources.frmMain_lng.WARNING_Locked2

    End Sub

    Private Sub DisplayKeyIcon()
        Dim keyed As System.Drawing.Icon

        keyed = New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Galtarix.ProjectBuilder.Key_32_16.ico"))
        StatusBarPanel1.Icon = keyed
        StatusBarPanel1.ToolTipText = FrmMainResources.frmMain_lng.TOOLTIP_Unlocked

    End Sub

    Private Sub DisplayNoIcon()
        ' Clearing both icon and tooltip signals a project without a write password.
        StatusBarPanel1.Icon = Nothing
        StatusBarPanel1.ToolTipText = ""

    End Sub

#End Region

#Region " License changed "

    Private Sub ChangeLicense()
        Dim dlgAddLicense As New clsRegLic

        ' The licence helper is initialised with m_IOEM before the licence is loaded and then
        ' changed, both called with False.
        dlgAddLicense.Init(m_IOEM)
        dlgAddLicense.LoadLic(False)
        dlgAddLicense.ChangeLic(False)

    End Sub

#End Region

#Region " UpgradeZoneLocs "

    Private Sub UpgradeZoneLocs()

        Dim nClassIndex As Integer
        Dim nLocIndex As Integer
        Dim cl As CscClass
        Dim lm As ICscExtractionMethod
        Dim locdef As CscLocatorDef
        Dim nZoneLocsUpgraded As Integer
        Dim locregistry As New CscExtractionMethodRegistry

        ' Without a loaded project there is nothing to upgrade and no message is shown.
        If m_Project Is Nothing Then
            Exit Sub
        End If

        ' The open field property dialog is hidden first, so it does not keep showing a locator
        ' that is about to be replaced.
        CtlFieldDef.HideCurrentPropDlg()
        Dim temppath As String = Environment.GetEnvironmentVariable("TEMP")
        For nClassIndex = 0 To m_Project.ClassCount - 1

            cl = m_Project.ClassByIndex(nClassIndex)

            For nLocIndex = 0 To cl.Locators.Count - 1
                locdef = cl.Locators.Item(nLocIndex)
                lm = locdef.LocatorMethod
                If Not lm Is Nothing Then
                    If lm.Name = "Zone" Then
                        ' Each locator whose method is named Zone is exported to a file in the
                        ' TEMP folder and imported straight back, so it is rebuilt from its saved
                        ' form; the same temp file is reused for every locator.
                        locdef.ExportLocatorMethod(temppath & "\ProjectBuilder.ConverZoneLoc.loc", "")
                        locdef.ImportLocatorMethod(temppath & "\ProjectBuilder.ConverZoneLoc.loc", "")
                        nZoneLocsUpgraded += 1
                    End If
                End If
            Next
        Next


        ' With no matching locators the user is only informed; otherwise the count is reported,
        ' the project is marked modified and the selected class is reloaded to show the rebuilt
        ' locators.
        If nZoneLocsUpgraded = 0 Then
            MessageBox.Show(FrmMainResources.frmMain_lng.MESSAGE_NoZoneLocsToUpgrade, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.STATUS_ZoneLocsUpgraded, nZoneLocsUpgraded.ToString), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ProjectModified()
            SelectClass(m_SelectedClass)
        End If


    End Sub

#End Region

#Region " Validationforms AddByClass Selected files "

    Private Sub SelectedItems_AddFolder( _
       ByRef FGIs As System.Collections.Generic.List(Of Integer), _
       ByRef DGIs As System.Collections.Generic.List(Of Integer), _
       ByVal XFolder As Galtarix.Cascade.XDoc.CscXFolder, _
       ByVal bRecursive As Boolean)

        ' In recursive mode subfolders are walked first and the folder's own documents added next,
        ' so child folder indices land in FGIs before their parent; for folder A with subfolder B,
        ' FGIs gets B then A.
        If bRecursive Then
            For i As Integer = 0 To XFolder.Folders.Count - 1
                Dim XFolder2 As Galtarix.Cascade.XDoc.CscXFolder = XFolder.Folders.ItemByIndex(i)
                SelectedItems_AddFolder(FGIs, DGIs, XFolder2, True)
            Next
            For i As Integer = 0 To XFolder.DocInfos.Count - 1
                Dim XDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = XFolder.DocInfos.ItemByIndex(i)
                SelectedItems_AddDocument(DGIs, XDocInfo)
            Next
        End If

        ' Folders are stored by GlobalIndex and added only once, so overlapping selections such as
        ' a folder and its parent do not produce duplicates.
        If FGIs.IndexOf(XFolder.GlobalIndex) < 0 Then
            FGIs.Add(XFolder.GlobalIndex)
        End If

    End Sub

    Private Sub SelectedItems_AddDocument( _
       ByRef DGIs As System.Collections.Generic.List(Of Integer), _
       ByVal XDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo)

        ' Documents are also kept as unique global indices; a document reached both directly and
        ' through its folder is listed once.
        If DGIs.IndexOf(XDocInfo.GlobalIndex) < 0 Then
            DGIs.Add(XDocInfo.GlobalIndex)
        End If

    End Sub

    ''' <summary>
    ''' Fills XFolders and XDocInfos with the selected file list items and returns False if the user
    ''' canceled the progress dialog. Either list may be Nothing to skip it; both are cleared first,
    ''' so a cancel leaves them empty.
    ''' </summary>
    Private Function SelectedItems_GetList( _
        ByRef XFolders As System.Collections.Generic.List(Of Galtarix.Cascade.XDoc.CscXFolder), _
        ByRef XDocInfos As System.Collections.Generic.List(Of Galtarix.Cascade.XDoc.CscXDocInfo), _
        ByVal bRecursive As Boolean) _
        As Boolean

        Dim DGIs As New System.Collections.Generic.List(Of Integer)
        Dim FGIs As New System.Collections.Generic.List(Of Integer)
        Dim bCanceled As Boolean = False
        Dim dlgProgress As dlgSimpleProgress = Nothing

        If XFolders IsNot Nothing Then
            XFolders.Clear()
        End If

        If XDocInfos IsNot Nothing Then
            XDocInfos.Clear()
        End If

        ' With a multi-selected batch in recursive mode the whole tree from the root folder is
        ' taken instead of the individual selections.
        If bRecursive And CtlFileLists.IsBatchMultiSelected() Then
            ' All files have to be added
            SelectedItems_AddFolder(FGIs, DGIs, CtlFileLists.XRootFolder, True)
        Else
            Dim FolderIDs As System.Collections.Generic.List(Of String)
            Dim DocIDs As System.Collections.Generic.List(Of String)
            Dim ResultIDs As System.Collections.Generic.List(Of String)

            ' Folders, documents and in-progress documents are read as three separate selections
            ' and merged through the global index lists.
            FolderIDs = CtlFileLists.GetFileListSelected(BatchEditing.ObjectType.Folder)
            DocIDs = CtlFileLists.GetFileListSelected(BatchEditing.ObjectType.Document)
            ResultIDs = CtlFileLists.GetFileListSelected(BatchEditing.ObjectType.DocumentInProgress)

            Dim XDocInfos2 As System.Collections.Generic.List(Of Galtarix.Cascade.XDoc.CscXDocInfo) = CtlFileLists.GetXDocInfosByIdentifiers(DocIDs)
            Dim XDocInfos3 As System.Collections.Generic.List(Of Galtarix.Cascade.XDoc.CscXDocInfo) = CtlFileLists.GetXDocInfosByIdentifiers(ResultIDs)
            Dim Counter As Integer = FolderIDs.Count + XDocInfos2.Count + XDocInfos3.Count
            ' The progress dialog appears only for 10 or more items, for example 4 folders, 5
            ' documents and 1 in-progress document; the main form is disabled while it is shown.
            If Counter >= 10 Then
                dlgProgress = New dlgSimpleProgress
                AddOwnedForm(dlgProgress)
                dlgProgress.Title = FrmMainResources.frmMain_lng.CAPTION_PreparingDocuments
                dlgProgress.Message = FrmMainResources.frmMain_lng.MESSAGE_PreparingDocument

                dlgProgress.Value = 0
                dlgProgress.Min = 0
                dlgProgress.Max = Counter
                dlgProgress.Show()
                Me.Enabled = False
            End If

            ' -1 stands for the root folder when the batch is multi-selected and is turned back
            ' into XRootFolder at the end.
            If (CtlFileLists.IsBatchMultiSelected() AndAlso (FGIs.IndexOf(-1) < 0)) Then
                FGIs.Add(-1)
            End If
            Dim XFolder As Galtarix.Cascade.XDoc.CscXFolder
            ' Selected folders are processed from last to first.
            For i As Integer = FolderIDs.Count - 1 To 0 Step -1
                XFolder = CtlFileLists.GetXFolderByIdentifier(FolderIDs.Item(i))
                SelectedItems_AddFolder(FGIs, DGIs, XFolder, bRecursive)
                If dlgProgress IsNot Nothing Then
                    dlgProgress.Value += 1
                    ' DoEvents lets the dialog repaint and process its cancel button between
                    ' items; a cancel stops this loop and skips the two loops that follow.
                    System.Windows.Forms.Application.DoEvents()
                    bCanceled = dlgProgress.IsCanceled()
                    If bCanceled Then
                        Exit For
                    End If
                End If
            Next
            If Not bCanceled Then
                Dim XDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
                For i As Integer = 0 To XDocInfos2.Count - 1
                    XDocInfo = XDocInfos2.Item(i)
                    SelectedItems_AddDocument(DGIs, XDocInfo)
                    If dlgProgress IsNot Nothing Then
                        dlgProgress.Value += 1
                        System.Windows.Forms.Application.DoEvents()
                        bCanceled = dlgProgress.IsCanceled()
                        If bCanceled Then
                            Exit For
                        End If
                    End If
                Next
            End If
            If Not bCanceled Then
                Dim XDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
                For i As Integer = 0 To XDocInfos3.Count - 1
                    XDocInfo = XDocInfos3.Item(i)
                    SelectedItems_AddDocument(DGIs, XDocInfo)
                    If dlgProgress IsNot Nothing Then
                        dlgProgress.Value += 1
                        System.Windows.Forms.Application.DoEvents()
                        bCanceled = dlgProgress.IsCanceled()
                        If bCanceled Then
                            Exit For
                        End If
                    End If
                Next
            End If
            If dlgProgress IsNot Nothing Then
                ' The bar is set to its maximum at the end, since items merged as duplicates still
                ' count in the total.
                dlgProgress.Value = Counter
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        ' Indices are turned into folder and document objects only when the run was not canceled,
        ' and in the order they were collected.
        If Not bCanceled Then
            If XFolders IsNot Nothing Then
                For i As Integer = 0 To FGIs.Count - 1
                    If FGIs.Item(i) = -1 Then
                        XFolders.Add(CtlFileLists.XRootFolder)
                    Else
                        XFolders.Add(CtlFileLists.XRootFolder.GetFolderByGlobalIndex(FGIs.Item(i)))
                    End If
                Next
            End If
            If XDocInfos IsNot Nothing Then
                For i As Integer = 0 To DGIs.Count - 1
                    XDocInfos.Add(CtlFileLists.XRootFolder.GetDocInfoByGlobalIndex(DGIs.Item(i)))
                Next
            End If
        End If
        ' The main form is enabled again before the dialog is hidden and focus is taken back, so
        ' input returns to the main window.
        If Not dlgProgress Is Nothing Then
            Me.Enabled = True
            dlgProgress.Hide()
            Me.Focus()
            RemoveOwnedForm(dlgProgress)
            dlgProgress.Dispose()
        End If
        Return Not bCanceled
    End Function

    ''' <summary>
    ''' Fills DocNodes with the file list's selected document nodes, in the order the control
    ''' reports them by index.
    ''' </summary>
    Private Sub SelectedItems_GetList2(ByRef DocNodes As System.Collections.Generic.List(Of Galtarix.Cascade.Project.CscDocNode))

        If DocNodes IsNot Nothing Then
            DocNodes.Clear()
        End If
        For i As Integer = 0 To CtlFileLists.GetSelectedDocNodeCount() - 1
            DocNodes.Add(CtlFileLists.GetSelectedDocNodeByIndex(i))
        Next

    End Sub

#End Region

End Class
