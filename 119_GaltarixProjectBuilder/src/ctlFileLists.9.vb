' Handles the batch view's script events for this control: context menus for folders, documents
' and pages, loading and showing documents, and the clicks of the toolbar manager's tools. Each
' context-menu event goes through a shared helper that enables tools for the current selection and
' project and then opens a named popup, either at the default place or at a point in the batch
' view. FillOcrMenus rebuilds the OCR submenus from the project's recognition profiles before a
' folder or document menu opens. Clicks on those generated tools come back through the ToolClick
' handler, which reads the profile ID from the end of the tool key.
#Region "imports"
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Validation
Imports Galtarix.Memphis
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Cascade.TableLoc
Imports Galtarix.Cascade.Project.CscXDocPageRotationEnum
Imports Galtarix.Mailroom
Imports Galtarix.Mailroom.Common.BatchEditing
Imports Galtarix.Mailroom.NewSamples
Imports System.Security.Permissions
Imports System.Windows.Forms.Form
Imports Galtarix.Shared
Imports Galtarix.Memphis.FR

#End Region

''' -----------------------------------------------------------------------------
''' <summary>	This class represents the lower left control which includes
'''		several lists which pertain to extraction and classification. It
'''		also includes several lists which are on the left side of the
'''		form, behind the tabbed dialogue. Lastly, it manages the zoom list
'''		and the document pages list.
''' </summary>	
''' -----------------------------------------------------------------------------
Partial Friend Class ctlFileLists
    Inherits UserControl


    ' Docnode changed event

#Region "Script Event Handlers"

    ''' <summary>
    ''' Opens the folder popup. A position of (-1, -1), the default for both arguments, opens it at
    ''' the manager's default place. Any other pair, including one where only one coordinate is -1,
    ''' is read as a point in the batch view's client space.
    ''' </summary>
    Private Sub InternalShowFolderContextMenu(Optional ByVal x As Integer = -1, Optional ByVal y As Integer = -1)
        ' Rebuilds the OCR submenus first, so the popup lists the project's current recognition
        ' profiles.
        FillOcrMenus()

        BVEnableTools(False)

        ' Renaming works on one folder only, so the tool is enabled just when exactly one item is
        ' selected.
        utmFileLists.Tools("BVRenameFolder").SharedProps.Enabled = (BatchView.GetSelectionCount() = 1)
        If x = -1 And y = -1 Then
            utmFileLists.ShowPopup("CMenuBatchFolder")
        Else
            ' The event gives coordinates relative to the batch view, and ShowPopup takes screen
            ' coordinates, so the point is converted first.
            utmFileLists.ShowPopup("CMenuBatchFolder", BatchView.PointToScreen(New Point(x, y)))
        End If
    End Sub

    ''' <summary>
    ''' Raised when a document menu is asked for without a position, for example from the keyboard,
    ''' so the popup opens at its default place.
    ''' </summary>
    Private Sub BatchView_ShowContextMenuXDocument() Handles BatchView.ShowContextMenuXDocument
        InternalShowDocumentContextMenu()
    End Sub

    Private Sub BatchView_ShowContextMenuXDocumentWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView.ShowContextMenuXDocumentWithPos
        InternalShowDocumentContextMenu(x, y)
    End Sub

    ''' <summary>
    ''' Picks one of two document popups. CMenuBatchDoc is used when a project is set and has a
    ''' non-empty file name; CMenuBatchDoc2 is used otherwise, including when no project is loaded.
    ''' </summary>
    Private Sub InternalShowDocumentContextMenu(Optional ByVal x As Integer = -1, Optional ByVal y As Integer = -1)
        FillOcrMenus()

        ' AndAlso skips the FileName check when there is no project, so a missing project leads to
        ' the second menu instead of an exception.
        If m_oProject IsNot Nothing AndAlso Len(m_oProject.FileName) > 0 Then
            BVEnableTools(False)
            If x = -1 And y = -1 Then
                utmFileLists.ShowPopup("CMenuBatchDoc")
            Else
                utmFileLists.ShowPopup("CMenuBatchDoc", BatchView.PointToScreen(New Point(x, y)))
            End If
        Else
            If x = -1 And y = -1 Then
                utmFileLists.ShowPopup("CMenuBatchDoc2")
            Else
                utmFileLists.ShowPopup("CMenuBatchDoc2", BatchView.PointToScreen(New Point(x, y)))
            End If
        End If
    End Sub

    Private Sub BatchView_ShowContextMenuXPage() Handles BatchView.ShowContextMenuXPage
        InternalShowPageContextMenu()
    End Sub

    Private Sub BatchView_ShowContextMenuXPageWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView.ShowContextMenuXPageWithPos
        InternalShowPageContextMenu(x, y)
    End Sub

    ''' <summary>
    ''' Works like the document menu, but BVEnableTools gets True here, while the folder and
    ''' document menus pass False. It also does not rebuild the OCR submenus.
    ''' </summary>
    Private Sub InternalShowPageContextMenu(Optional ByVal x As Integer = -1, Optional ByVal y As Integer = -1)
        ' Showing a page needs exactly one selected item; with no selection or several, the tool
        ' is disabled.
        utmFileLists.Tools("BVShowPage").SharedProps.Enabled = (BatchView.GetSelectionCount() = 1)

        If m_oProject IsNot Nothing AndAlso Len(m_oProject.FileName) > 0 Then
            BVEnableTools(True)
            If x = -1 And y = -1 Then
                utmFileLists.ShowPopup("CMenuBatchPage")
            Else
                utmFileLists.ShowPopup("CMenuBatchPage", BatchView.PointToScreen(New Point(x, y)))
            End If
        Else
            If x = -1 And y = -1 Then
                utmFileLists.ShowPopup("CMenuBatchPage2")
            Else
                utmFileLists.ShowPopup("CMenuBatchPage2", BatchView.PointToScreen(New Point(x, y)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both OCR submenus, plain and recursive, on each call. The first entry uses the
    ''' project's default profile and is keyed with the suffix -1. It is followed by one entry for
    ''' each profile of OCR type, keyed with that profile's ID. ToolClick parses that suffix back
    ''' into an integer, so -1 reaches OnOCRSelectedItems for the default entry and the profile ID
    ''' for the others.
    ''' </summary>
    Private Sub FillOcrMenus()

        Dim oPerformOcrWithMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = utmFileLists.Tools(TOOLNAME_PERFORMOCRWITH)
        Dim oPerformOcrReconfigureWithMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = utmFileLists.Tools(TOOLNAME_PERFORMOCRRECWITH)

        ' Clearing the submenus first keeps entries from an earlier opening from piling up when
        ' the menu is shown again.
        oPerformOcrWithMenu.Tools.Clear()
        oPerformOcrReconfigureWithMenu.Tools.Clear()

        ' With no project, both submenus stay empty after the clear above.
        If m_oProject IsNot Nothing Then
            Dim oDefaultProfile As Galtarix.Cascade.Project.IMpsRecogProfile = m_oProject.RecogProfiles.ItemByID(m_oProject.RecogProfiles.DefaultProfileIdPr)

            ' Built for both menus: for example, with TOOLNAME_PERFORMOCRWITH as the prefix, the
            ' key is the prefix followed by -1, so the Integer.Parse in ToolClick gets -1.
            Dim oDefaultOcr As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool(TOOLNAME_PERFORMOCRWITH + "-1")
            Dim oDefaultOcrRec As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool(TOOLNAME_PERFORMOCRRECWITH + "-1")

            oDefaultOcr.SharedProps.Caption = m_oResMgr.GetString("DefaultOcr") & oDefaultProfile.Name
            oDefaultOcrRec.SharedProps.Caption = m_oResMgr.GetString("DefaultOcr") & oDefaultProfile.Name

            ' F4 runs the default OCR and Shift+F4 its recursive form; these shortcuts are set
            ' only on the default entries.
            oDefaultOcr.SharedProps.Shortcut = Shortcut.F4
            oDefaultOcrRec.SharedProps.Shortcut = Shortcut.ShiftF4
            ' A tool with the same key can already be registered from an earlier call, so the
            ' manager's collection is checked for that key before the new tool is added.
            If utmFileLists.Tools.Exists(oDefaultOcr.Key) Then utmFileLists.Tools.Remove(oDefaultOcr)
            If utmFileLists.Tools.Exists(oDefaultOcrRec.Key) Then utmFileLists.Tools.Remove(oDefaultOcrRec)
            utmFileLists.Tools.Add(oDefaultOcr)
            utmFileLists.Tools.Add(oDefaultOcrRec)

            ' The tool is first added to the manager and only then placed in the submenu, which
            ' holds an instance of it.
            oPerformOcrWithMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ButtonTool() {oDefaultOcr})
            oPerformOcrReconfigureWithMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ButtonTool() {oDefaultOcrRec})

            ' Tracks whether a separator is still needed: only the first OCR profile in the loop
            ' starts a new group, which splits the default entry from the list of named profiles.
            Dim bFirst = True
            ' The variable that held the default profile is reused here for each profile in turn.
            ' If the default profile is itself of OCR type, it shows up twice: once as the -1
            ' entry and once under its own ID.
            For nProfile As Integer = 0 To m_oProject.RecogProfiles.Count - 1

                oDefaultProfile = m_oProject.RecogProfiles.Item(nProfile)

                ' Profiles of any other recognition type are skipped and get no menu entry.
                If oDefaultProfile.Type = MpsRecogType.XDOCRECOG_OCR_PROFILE_TYPE Then

                    Dim oNewOcrTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool(TOOLNAME_PERFORMOCRWITH & oDefaultProfile.ID.ToString)
                    Dim oNewOcrRecTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool(TOOLNAME_PERFORMOCRRECWITH & oDefaultProfile.ID.ToString)

                    oNewOcrTool.SharedProps.Caption = oDefaultProfile.Name
                    oNewOcrRecTool.SharedProps.Caption = oDefaultProfile.Name
                    If utmFileLists.Tools.Exists(oNewOcrTool.Key) Then utmFileLists.Tools.Remove(oNewOcrTool)
                    If utmFileLists.Tools.Exists(oNewOcrRecTool.Key) Then utmFileLists.Tools.Remove(oNewOcrRecTool)
                    utmFileLists.Tools.Add(oNewOcrTool)
                    utmFileLists.Tools.Add(oNewOcrRecTool)

                    oPerformOcrWithMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ButtonTool() {oNewOcrTool})
                    oPerformOcrReconfigureWithMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ButtonTool() {oNewOcrRecTool})

                    If bFirst Then
                        ' IsFirstInGroup is set on the instance inside the submenu, looked up by
                        ' key, not on the shared tool.
                        oPerformOcrWithMenu.Tools(oNewOcrTool.Key).InstanceProps.IsFirstInGroup = True
                        oPerformOcrReconfigureWithMenu.Tools(oNewOcrRecTool.Key).InstanceProps.IsFirstInGroup = True
                        bFirst = False
                    End If
                End If
            Next nProfile
        End If
    End Sub

    ''' <summary>
    ''' Asks listeners to show the document by raising DisplayDocNode. Nothing is raised when the
    ''' info cannot be turned into a document node. The conversion runs twice, and the first result
    ''' is used only for the null check.
    ''' </summary>
    Private Sub BatchView_ShowDocument(ByVal oXDocInfo As CscXDocInfo) Handles BatchView.ShowDocument
        Dim oDocNode As CscDocNode
        ' loading operations
        oDocNode = ConvertXDocInfo2DocNode(m_oProject, oXDocInfo)
        If oDocNode IsNot Nothing Then
            RaiseEvent DisplayDocNode(ConvertXDocInfo2DocNode(m_oProject, oXDocInfo), True)
        End If
    End Sub


    ''' <summary>
    ''' Prepares a document when the batch view loads it. It checks the document against the project
    ''' and adapts it when needed, creates its PDF representation, reports the caret position, and
    ''' refreshes the class and field cells of the row. A Nothing info does nothing at all.
    ''' </summary>
    Private Sub BatchView_LoadDocument(ByVal oXDocInfo As CscXDocInfo) Handles BatchView.LoadDocument
        Dim bIsValid As Boolean
        Dim nPos As Integer
        Dim oDocNode As CscDocNode
        Dim oObjectType As ObjectType
        Dim nItemCount As Integer
        Dim nSaveCaretPosition As Integer

        ' perform real object loading
        If Not oXDocInfo Is Nothing Then
            bIsValid = False
            Try
                ' Checks the document against the project with the second argument False. A check
                ' that throws is treated as a damaged document.
                bIsValid = m_oProject.IsDocumentValidForThisProject(oXDocInfo.XDocument, False)
            Catch ex As Exception
                ' document is corrupt in some way, just show type and stop here
                MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' If the document is already loaded, the error is only shown and the method goes
                ' on with bIsValid False. If it is not loaded, the exception is thrown again after
                ' the message box.
                If oXDocInfo.IsDocumentLoaded Then
                Else
                    Throw ex
                End If
            End Try
            ' An invalid document with an empty extraction class is left as it is; only a named
            ' class leads to one of the two update paths below.
            If bIsValid = False Then
                ' document is valid but project has changed (new classes etc.)  --> change profile
                Dim scpExtractionClass As String
                scpExtractionClass = oXDocInfo.XDocument.ExtractionClass
                If Len(scpExtractionClass) > 0 Then
                    ' When the class name no longer exists in the project, the check is repeated
                    ' with the second argument True. Otherwise the project's class of that name
                    ' re-initializes the document's fields through InitializeXDocFieldsPreserve.
                    If m_oProject.ClassByName(scpExtractionClass) Is Nothing Then  ' BUG 154133
                        m_oProject.IsDocumentValidForThisProject(oXDocInfo.XDocument, True)          ' BUG 154133 - WE SHOULD TRY AUTOMATIC UPDATE I.E. OCR'D SEGMENTATION SETS
                    Else
                        m_oProject.ClassByName(scpExtractionClass).InitializeXDocFieldsPreserve(oXDocInfo.XDocument)
                    End If
                End If
            End If

            ' generate PDF as lazy init to save memory
            createPDFRepresentationForDoc(oXDocInfo.XDocument)

            ' Conversion can give Nothing; in that case the method exits before any caret event is
            ' raised or any row cell is updated.
            oDocNode = ConvertXDocInfo2DocNode(m_oProject, oXDocInfo)
            ' query caret position
            If oDocNode IsNot Nothing Then
                ' Batch mode reports the document's global index out of the total document count.
                ' Document mode reports the document's position in the view's list instead.
                If m_ViewMode = eViewMode.Batch Then
                    RaiseEvent DocNodeCaretChanged(oXDocInfo.GlobalIndex, BatchView.XRootFolder.GetTotalDocumentCount(), oDocNode, False)
                Else
                    nPos = BatchView.GetIndexOfObject(oXDocInfo, True)
                    If Not BatchView.DisplayPages Then
                        nItemCount = BatchView.XRootFolder.GetTotalDocumentCount()
                    Else
                        ' When pages are shown, the tree list holds page rows as well as document
                        ' rows, so this document's pages are subtracted. For example, 12 rows with
                        ' 3 pages for this document gives a count of 9.
                        nItemCount = BatchView.GetTreeListCount()
                        nItemCount -= oXDocInfo.PageCount
                    End If
                    RaiseEvent DocNodeCaretChanged(nPos, nItemCount, oDocNode, False)
                End If
            Else
                Exit Sub ' -------------------------->
            End If

            ' GetSelectedObject fills in the selection's type, the saved caret position and nPos.
            ' Only the type is read below, to choose how the row cells are written.
            BatchView.GetSelectedObject(oObjectType, nSaveCaretPosition, nPos)
            ' more or less redundant but works in all cases
            If oObjectType = ObjectType.Document Then
                Dim scpNewText As String = ""
                Dim scpNewGroupText As String = ""
                Dim pPic As System.Object = Nothing
                ' GetClassInfo fills in the class text, the class picture and the group text.
                ' Column 1 shows the class text and picture, and column 2 shows the group text.
                GetClassInfo(oXDocInfo, scpNewText, pPic, scpNewGroupText)
                BatchView.SetCellText(1, scpNewText)
                BatchView.SetCellPictureIDispatch(1, pPic)
                BatchView.SetCellText(2, scpNewGroupText)
                ' fill fields
                m_FieldChooser.RenderFields(oXDocInfo, BatchView, -1)
            ElseIf oObjectType = ObjectType.Page Then
                ' fill class info
                Dim scpNewText As String = ""
                Dim scpNewGroupText As String = ""
                Dim pPic As System.Object = Nothing
                GetClassInfo(oXDocInfo, scpNewText, pPic, scpNewGroupText)
                ' When a page is selected, the document's own row is looked up by index. If it is
                ' not found (-1), the cells are left alone, but RenderFields is still called with
                ' -1.
                Dim nIndex As Integer = BatchView.GetIndexOfObject(oXDocInfo, True)
                If nIndex > -1 Then
                    BatchView.SetCellPictureIDispatch(nIndex, 1, pPic)
                    BatchView.SetCellText(nIndex, 1, scpNewText)
                    BatchView.SetCellText(nIndex, 2, scpNewGroupText)
                End If
                ' fill fields
                m_FieldChooser.RenderFields(oXDocInfo, BatchView, nIndex)
            End If
        End If
    End Sub



    ''' <summary>
    ''' Keeps the field chooser's columns in line with the batch view after the user resizes a
    ''' column.
    ''' </summary>
    Private Sub BatchView_ColumnWidthChanged() Handles BatchView.ColumnWidthChanged
        m_FieldChooser.OnWidthChanged(BatchView)
    End Sub

    ''' <summary>
    ''' Just before the CMenuBatch menu drops down, PerformAutoFoldering is enabled or disabled from
    ''' the project's foldering setting. Other menus are left unchanged.
    ''' </summary>
    Private Sub utmFileLists_BeforeToolDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles utmFileLists.BeforeToolDropdown
        Select Case e.Tool.Key
            Case "CMenuBatch"
                utmFileLists.Tools("PerformAutoFoldering").SharedProps.Enabled = m_oProject.FolderingEnabled
            Case Else

        End Select
    End Sub


    ''' <summary>
    ''' Runs the action for a tool, chosen by its key. Any exception from an action is caught and
    ''' shown in a message box, so a failed command does not leave this event handler.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmFileLists.ToolClick
        Dim oStateBtnToolResize As Infragistics.Win.UltraWinToolbars.StateButtonTool
        Try
            Select Case e.Tool.Key
                Case "Select All"
                    OnSelectAll()

                    ' Display XDocument
                Case "OpenFile"
                    OpenSelDocument()
                Case "BVShowPage"
                    OpenSelDocument()

                Case "DeleteDocuments"
                    DeleteSelDocument()
                Case "DeleteAllDocuments"
                    DeleteAllDocuments()

                Case "AddDocuments"
                    OnAddDocuments()

                Case "AddToTrainingSet"
                    OnAddFromFilelistToTrainingSet()
                Case "OpenContainingFolder"
                    OnOpenContainingFolder()
                Case "OpenWithXDocBrowser"
                    OnOpenWithXDocBrowser()
                Case "Train for Extraction"
                    OnAddFromFilelistForExtraction()
                Case "OpenTestFolder"
                    RaiseEvent ShowOpenTestFolder()
                Case "RecentTestFolder"
                    OnRecentTestFolder()
                Case "NewTrainingFolder"
                    OnNewTrainingFolder()
                Case "SetAsDefault"
                    OnSetAsDefault()
                Case "ExcludeFolderFromTraining"
                    ' When m_bSkipExcludeFolderEvent is set, the click is ignored. This lets code
                    ' change the state button's checked state without running the exclude action.
                    ' Otherwise the button's new checked state is passed on.
                    If m_bSkipExcludeFolderEvent = True Then Exit Sub
                    oStateBtnToolResize = e.Tool
                    OnExcludeFolder(oStateBtnToolResize.Checked)
                Case "RenameFolder"
                    OnRenameTrainingFolder()
                Case "DeleteTrainingFolder"
                    OnDeleteTrainingFolder()
                Case "MoveDocument"
                    OnMoveCurrentDocument()
                Case "FilterOption"
                    OnFilterNewSamples()
                Case "CreateTable"
                    OnCreateTable(Tree_NewSamples.ListIndex)
                Case "Display Generic New Samples"
                    OnOpenGenericNewSamplesDir()
                Case "Display Specific New Samples"
                    OnOpenSpecificNewSamplesDir()
                Case "Import Documents from Specific Online Learning..."
                    OnImportSpecificNewSamples()
                Case "ResolveConflicts"
                    OnResolveConflicts(False)
                Case "Refresh"
                    OnRefreshNewSamples()
                Case "ChangeStateToCompleted"
                    ' Uses the same guard pattern as the exclude button: while m_bSkipCaretChange
                    ' is set, changes to the state button do not reach OnSetCompleted.
                    If m_bSkipCaretChange = True Then Exit Sub
                    oStateBtnToolResize = e.Tool
                    OnSetCompleted(oStateBtnToolResize.Checked)
                Case "Close New Samples"
                    OnCloseNewSamples()
                ' Clicking the views combo has no action here; the Case only keeps it from falling
                ' through to the undefined-tool message.
                Case "cmbViews"
                Case "BVShowPages"
                    OnBVShowPages()
                Case "BVSaveSelectedItems"
                    OnBVSaveSelectedItems()
                Case "BVSaveAll"
                    OnBVSaveAll()
                Case "BVRenameFolder"
                    OnBVRenameFolder()
                Case "ViewMode.Document"
                    ' Ignored while m_bViewModeUpdate is set. Otherwise setting the ViewMode
                    ' property switches the view.
                    If m_bViewModeUpdate Then Exit Sub
                    ViewMode = eViewMode.Document
                Case "ViewMode.Batch"
                    If m_bViewModeUpdate Then Exit Sub
                    ViewMode = eViewMode.Batch
                Case "FieldChooser"
                    OnFieldChooser()
                ' The before and after variants share one handler, which gets the key to tell
                ' which one was clicked.
                Case "BVAddDoc", "BVAddDocBefore"
                    OnBVAddDoc(e.Tool.Key)
                Case "BVAddPage", "BVAddPageBefore"
                    OnBVAddPage(e.Tool.Key)
                Case "BVRotateRight"
                    BatchView.Rotate(CscXDocRotationTypeEnum.rt_Right)
                Case "BVRotateLeft"
                    BatchView.Rotate(CscXDocRotationTypeEnum.rt_Left)
                Case "BVCreateDoc"
                    OnBVCreateDoc()
                Case "BVCreateFolder"
                    OnBVCreateFolder()
                Case "BVCut"
                    OnBVCut()
                Case "BVDelete"
                    OnBVDelete()
                Case "BVPaste"
                    OnBVPaste()
                Case "BVSplit"
                    OnBVSplit()
                Case "BVMerge"
                    OnBVMerge()
                Case "BVNormalize"
                    OnBVNormalize()
                Case "BVCopy"
                    OnBVCopy()
                Case "BVClassify"
                    OnBVClassify(False)
                Case "BVClassifyRec"
                    OnBVClassify(True)

                Case "BVExtract"
                    OnBVExtract(False)

                Case "ProcessBatch"
                    pfrmMain.OnProcessBatch()

                Case "BVExtractFoldersRecursive"
                    pfrmMain.OnExtractBatchFoldersRecursive()

                Case "BVExtractFolder"
                    ' Extracts only the selected folders, without recursion, through the main
                    ' form.
                    pfrmMain.OnExtractSelectedItems(False, ObjectType.Folder)

                Case "BVExtractRec"
                    OnBVExtract(True)

                Case "BVProcess"
                    OnBVProcess(False)

                Case "BVProcessRec"
                    OnBVProcess(True)


                Case "PerformAutoFoldering"
                    RaiseEvent PerformAutoFoldering()

                Case "BVClearInfo"
                    OnBVClearInfo(ObjectType.Document)

                Case "BVClearInfoFolder"
                    OnBVClearInfo(ObjectType.Folder)
                Case "BVClearInfoRec"
                    OnBVClearInfoRecursive()


                Case "Configure"
                    pfrmMain.OnConfigureScriptEvents()
                    ' After the script events are configured, the test tool's caption and tooltip
                    ' are rebuilt from the resource text and m_sScriptPropEvent, so they show the
                    ' event that was just chosen.
                    utmFileLists.Tools("TestScriptRuntimeEvents").SharedProps.Caption = FrmMainResources.frmMain_lng.TOOL_TestScriptRuntimeEvents & " (" & m_sScriptPropEvent & ")"
                    utmFileLists.Tools("TestScriptRuntimeEvents").SharedProps.ToolTipText = FrmMainResources.frmMain_lng.TOOL_TestScriptRuntimeEvents & " (" & m_sScriptPropEvent & ")"

                Case "TestScriptRuntimeEvents"
                    pfrmMain.OnExecuteScriptEvents()

                Case Else
                    ' Catches the tools generated by FillOcrMenus. The text after the prefix is
                    ' parsed as an integer and passed to OnOCRSelectedItems, with False for the
                    ' plain menu and True for the recursive one. A suffix that is not an integer
                    ' makes Integer.Parse throw, and the Catch below shows that error.
                    If e.Tool.Key.StartsWith(TOOLNAME_PERFORMOCRWITH) Then
                        pfrmMain.OnOCRSelectedItems(False, Integer.Parse(e.Tool.Key.Substring(TOOLNAME_PERFORMOCRWITH.Length)))
                    ElseIf e.Tool.Key.StartsWith(TOOLNAME_PERFORMOCRRECWITH) Then
                        pfrmMain.OnOCRSelectedItems(True, Integer.Parse(e.Tool.Key.Substring(TOOLNAME_PERFORMOCRRECWITH.Length)))
                    Else
                        ' Any key that no case handles is shown to the user as not defined.
                        MsgBox(e.Tool.Key & " not defined")
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

End Class
