' Handles the document viewer's classify, extract and save requests, switches the main area
' between design, result and matrix views, and reacts to events from the file-list control.
' SetMainAreaMode is the only place that changes the main area mode. It records the previous mode
' and the last non-matrix mode, brings the matching control to the front and returns the menu key
' for that mode. The OnShow* and OnHideMatrix handlers keep the toolbar state buttons in step with
' the mode. They raise m_bIgnoreToolEvents only while they change a button's Checked state from
' code. The table-wizard handler runs a fixed sequence: create the class, add the document to the
' learn set, create the locator, select the class in the tree, then open the locator dialog.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Stat
Imports Galtarix.Memphis
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Memphis.Forms
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Locator
Imports Galtarix.OEM

Imports Galtarix.Cascade.Project.MpsLocTypes
Imports Galtarix.Cascade.XDoc.MpsLocTypes
Imports Galtarix.ProjectBuilder.Common

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Enums for ToolBar Buttons "
#End Region

#Region " Fields for Options "
#End Region
#Region " Main Area Modes "
#End Region

    ''' <summary>
    ''' Classifies and/or extracts the current file-list document, then refreshes the viewer and,
    ''' unless the list comes from an XFolder, the file-list entry.
    ''' </summary>
    Private Sub m_DocViewer_OnProcessCurrentDocument(ByVal bClassify As Boolean, ByVal bExtract As Boolean) Handles m_DocViewer.OnProcessCurrentDocument

        Dim oDocNode As CscDocNode
        Dim oClass As New CscClass
        oDocNode = CtlFileLists.DocNode
        oClass = Nothing
        ' The flag is cleared before any work, so only a value set during this call's classify or
        ' extract steps produces the OCR message below.
        m_bOCRRequired = False

        If bClassify Then
            ClassifyDocument(oDocNode)
            oClass = GetClass(oDocNode)
        End If

        ' When both steps are requested and classification yields no class, the handler returns
        ' before extraction and before any viewer or list refresh. For example, bClassify=True,
        ' bExtract=True and GetClass returning Nothing ends the call here.
        If (bClassify And bExtract) Then
            If oClass Is Nothing Then
                Exit Sub
            End If
        End If

        If bExtract Then
            ' This fallback is reached only for extract-only requests. If m_SelectedClass is also
            ' Nothing, ExtractDocument still runs, with a Nothing class.
            If oClass Is Nothing Then
                If Not m_SelectedClass Is Nothing Then
                    oClass = m_SelectedClass
                End If
            End If
            ExtractDocument(oDocNode, oClass)
        End If

        ' The flag is cleared after the message is shown, so one request produces one message.
        If m_bOCRRequired Then
            MessageBox.Show(FrmMainResources.frmMain_lng.MESSAGE_OCRRequired, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            m_bOCRRequired = False
        End If
        ' The True argument asks the viewer to be visible while it shows the updated node.
        m_ViewerControl.ShowDocNode(oDocNode, True)
        CtlFileLists.RefreshCurrentDocument()

        ' oResult and sFileName start as Nothing and empty, and are handed to GetClassInfo before
        ' UpdateFileList receives them.
        If (CtlFileLists.FileListSource <> DocViewerSource.DocViewerFromXFolder) Then
            Dim sFileName As String
            Dim oClass1 As CscClass
            Dim oResult As CscResult = Nothing
            oClass1 = New CscClass
            sFileName = ""
            GetClassInfo(oDocNode, oResult, sFileName)
            CtlFileLists.UpdateFileList(sFileName, oResult)
        End If

    End Sub
    ''' <summary>
    ''' Before saving, strips the document node down to a single text representation. A read-only
    ''' project cancels the save through the ByRef bCancel.
    ''' </summary>
    Private Sub m_DocViewer_OnSaveCurrentDocument(ByRef bCancel As Boolean) Handles m_DocViewer.OnSaveCurrentDocument
        Dim oDocNode As CscDocNode

        If m_Project.ReadOnly Then
            MsgBox(FrmMainResources.frmMain_lng.WARNING_WriteProtected, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            bCancel = True
            Exit Sub
        End If

        oDocNode = CtlFileLists.DocNode
        ' When there is no document node, or it has no "Asci" representation, nothing changes and
        ' bCancel stays as the caller passed it.
        If Not oDocNode Is Nothing Then
            Dim oLText As CscTextRepresentation
            Dim sFileName As String

            ' CType throws InvalidCastException if an "Asci" representation exists but is not a
            ' CscTextRepresentation.
            oLText = CType(oDocNode.GetRepresentation("Asci"), CscTextRepresentation)
            If Not oLText Is Nothing Then
                sFileName = oLText.FileName
                oLText = Nothing
                ' Clear removes every representation, not only the text one. A node holding image
                ' and text representations ends with just the new text representation, which
                ' carries only the old file name.
                oDocNode.Representations.Clear()
                oLText = New CscTextRepresentation
                oLText.FileName = sFileName
                oDocNode.Representations.Append(oLText)
            End If
        End If
    End Sub

    Private Sub m_DocViewer_ViewerVisible(ByVal bVisible As Boolean) Handles m_DocViewer.ViewerVisible
        m_DocViewer.Visible = bVisible

        ' Hiding the viewer brings the main form back in front.
        If Not bVisible Then
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The options object is created once and reused, so the dialog reopens with the settings from
    ''' the previous run.
    ''' </summary>
    Private Sub StartImageClustering()

        If m_oClusterOptions Is Nothing Then
            m_oClusterOptions = New clsImageClusterOptions
        End If

        Dim dlg As New dlgClusterOptions

        Try
            ' Cancelling the dialog does nothing. Any exception from the dialog, the clustering
            ' run or the list updates is shown as an error box.
            If dlg.ShowClusterDialog(Me, m_oClusterOptions) = Windows.Forms.DialogResult.OK Then
                Dim frm As New frmAutoClustering
                Dim oDocNodes As New List(Of CscDocNode)
                ' The clustering run fills oDocNodes. The file list and the selection list are
                ' then built from that same list.
                frm.RunImageAutoClustering(Me, m_oClusterOptions, oDocNodes)
                CtlFileLists.SetSelNodesClustered(oDocNodes)
                FillSelectionListFromClustering() ' create training/learnset with help of clustering results
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region " Main Area Mode Management "
    ''' <summary>
    ''' Returns the menu key of the mode actually entered, or "" when the mode does not change or is
    ''' not handled.
    ''' </summary>
    Private Function SetMainAreaMode(ByVal NewMode As eMainAreaModes, ByVal bForce As Boolean) As String
        Dim sMenuKey As String

        ' Entering the matrix from another mode remembers that mode. Example: in
        ' modeExtractionResults, showing the matrix stores modeExtractionResults, and a later
        ' modeNonResultMatrix request resolves back to it.
        If NewMode = eMainAreaModes.modeResultMatrix And m_MainAreaMode <> eMainAreaModes.modeResultMatrix Then
            m_NonMatrixAreaMode = m_MainAreaMode
        End If

        ' modeNonResultMatrix is only a request; it is replaced by the remembered mode and is
        ' never stored as the current mode.
        If NewMode = eMainAreaModes.modeNonResultMatrix Then
            NewMode = m_NonMatrixAreaMode
        End If

        ' Without bForce, a request for the current mode changes nothing and returns "".
        ' OnHideMatrix reads "" as "no toolbar update".
        If m_MainAreaMode = NewMode And Not bForce Then
            Return ""
        End If

        ' The previous mode is saved before the switch, so it always holds the mode that was just
        ' left.
        m_PrevMainAreaMode = m_MainAreaMode
        m_MainAreaMode = NewMode

        ' All panels and controls are docked to fill, so the view shown is decided purely by
        ' z-order. Each non-matrix branch brings the panel forward, then its control, then hides
        ' the matrix panel.
        Select Case m_MainAreaMode
            Case eMainAreaModes.modeClassificationDesign
                PanelMainNonMatrix.BringToFront()
                CtlInstructions.BringToFront()
                PanelMainMatrix.Visible = False
                sMenuKey = MENUKEY_MODE_CLASSIFICATION_DESIGN

            Case eMainAreaModes.modeClassificationResults
                PanelMainNonMatrix.BringToFront()
                CtlClassificationResults.BringToFront()
                PanelMainMatrix.Visible = False
                sMenuKey = MENUKEY_MODE_CLASSIFICATION_RESULT

            Case eMainAreaModes.modeExtractionDesign
                ' Class tree mode uses the class-level field definition control; any other tree
                ' mode uses the folder-level one.
                If m_TreeMode = TreeMode.TreeModeClass Then
                    PanelMainNonMatrix.BringToFront()
                    CtlFieldDef.BringToFront()
                    PanelMainMatrix.Visible = False
                Else
                    PanelMainNonMatrix.BringToFront()
                    CtlFolderFieldDef.BringToFront()
                    PanelMainMatrix.Visible = False
                End If

                sMenuKey = MENUKEY_MODE_EXTRACTION_DESIGN

            Case eMainAreaModes.modeExtractionResults
                PanelMainNonMatrix.BringToFront()
                CtlFieldView.BringToFront()
                PanelMainMatrix.Visible = False
                sMenuKey = MENUKEY_MODE_EXTRACTION_RESULT

            Case eMainAreaModes.modeValidationRules
                If m_TreeMode = TreeMode.TreeModeClass Then
                    PanelMainNonMatrix.BringToFront()
                    CtlValidationRules.BringToFront()
                    CtlValidationRules.RefreshFields()
                    PanelMainMatrix.Visible = False
                Else
                    PanelMainNonMatrix.BringToFront()
                    CtlFolderValidationRules.BringToFront()
                    CtlFolderValidationRules.RefreshFields()
                    PanelMainMatrix.Visible = False
                End If

                sMenuKey = MENUKEY_MODE_VALIDATION_RULES

            Case eMainAreaModes.modeDocumentReviewRules
                'Allow the content of the Document Review Rules control to be displayed in the Non-Matrix
                'area of the screen
                If m_TreeMode = TreeMode.TreeModeClass Then
                    PanelMainNonMatrix.BringToFront()

                    ' In class tree mode with no class selected, the folder rules control is shown
                    ' instead of the class rules control.
                    If m_SelectedClass Is Nothing Then
                        CtlDocReviewFolderRules.BringToFront()
                    Else
                        CtlDocumentReviewRules.BringToFront()
                    End If

                    PanelMainMatrix.Visible = False
                Else
                    PanelMainNonMatrix.BringToFront()
                    CtlDocReviewFolderRules.BringToFront()
                    PanelMainMatrix.Visible = False
                End If

                sMenuKey = MENUKEY_MODE_DOCUMENTREVIEW_RULES

            Case eMainAreaModes.modeResultMatrix
                PanelMainMatrix.Visible = True
                PanelMainMatrix.BringToFront()
                'will never get here by switching back to non matrix mode but instead always use m_NonMatrixAreaMode
                sMenuKey = MENUKEY_MODE_RESULT_MATRIX

            ' An unhandled mode still becomes m_MainAreaMode, but the panels are left as they
            ' were.
            Case Else
                sMenuKey = ""
        End Select
        Return sMenuKey
    End Function

    ''' <summary>
    ''' Docks every panel and control to fill the same area, so SetMainAreaMode can switch views
    ''' with BringToFront alone.
    ''' </summary>
    Private Sub InitControlsAndPanels()
        PanelMainMatrix.Dock = DockStyle.Fill
        PanelMainNonMatrix.Dock = DockStyle.Fill

        CtlFieldDef.Dock = DockStyle.Fill
        CtlFolderFieldDef.Dock = DockStyle.Fill

        CtlFieldView.Dock = DockStyle.Fill
        CtlInstructions.Dock = DockStyle.Fill
        CtlValidationRules.Dock = DockStyle.Fill
        CtlDocumentReviewRules.Dock = DockStyle.Fill
        CtlFolderValidationRules.Dock = DockStyle.Fill
        CtlDocReviewFolderRules.Dock = DockStyle.Fill
        CtlClassificationResults.Dock = DockStyle.Fill

        SplitContainerClasses.Panel1Collapsed = True
    End Sub

    Private Sub OnShowMatrix()
        Dim oState As StateButtonTool

        oState = utmMain.Tools.Item(MENUKEY_MODE_RESULT_MATRIX)
        ' The button is set from code only when needed, with the ignore flag raised just for that
        ' assignment.
        If oState.Checked = False Then
            m_bIgnoreToolEvents = True
            oState.Checked = True
            m_bIgnoreToolEvents = False
        End If

        SetMainAreaMode(eMainAreaModes.modeResultMatrix, False)

    End Sub
    ''' <summary>
    ''' With bManual True and the matrix button already unchecked, the call returns without changing
    ''' the mode.
    ''' </summary>
    Private Sub OnHideMatrix(Optional ByVal bManual As Boolean = False)
        Dim oState As StateButtonTool
        Dim sMenuKey As String

        oState = utmMain.Tools.Item(MENUKEY_MODE_RESULT_MATRIX)
        If oState.Checked Then
            m_bIgnoreToolEvents = True
            oState.Checked = False
            m_bIgnoreToolEvents = False
        Else
            If bManual = True Then Exit Sub
        End If

        ' Restores the remembered non-matrix mode. The returned key is checked in both toolbars,
        ' so each must contain a tool with that key.
        sMenuKey = SetMainAreaMode(eMainAreaModes.modeNonResultMatrix, False)

        If Len(sMenuKey) > 0 Then
            oState = utmMain.Tools.Item(sMenuKey)
            oState.Checked = True
            oState = utmMode.Tools.Item(sMenuKey)
            oState.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' With bUpdateToolbar True, only the mode button in utmMode is checked and the mode itself is
    ''' not changed here. With False, the mode switches and the matrix button is unchecked while the
    ''' ignore flag is raised.
    ''' </summary>
    Private Sub OnShowClassificationDesign(ByVal bUpdateToolbar As Boolean)
        Dim oState As StateButtonTool

        If bUpdateToolbar Then
            oState = utmMode.Tools.Item(MENUKEY_MODE_CLASSIFICATION_DESIGN)
            If oState.Checked = False Then
                oState.Checked = True
            End If

        Else
            SetMainAreaMode(eMainAreaModes.modeClassificationDesign, False)
            oState = utmMain.Tools.Item(MENUKEY_MODE_RESULT_MATRIX)
            m_bIgnoreToolEvents = True
            oState.Checked = False
            m_bIgnoreToolEvents = False
        End If
    End Sub
    ''' <summary>
    ''' Follows the same two-path pattern as OnShowClassificationDesign, for the classification
    ''' results view.
    ''' </summary>
    Private Sub OnShowClassificationResults(ByVal bUpdateToolbar As Boolean)
        Dim oState As StateButtonTool

        If bUpdateToolbar Then
            oState = utmMode.Tools.Item(MENUKEY_MODE_CLASSIFICATION_RESULT)
            If oState.Checked = False Then
                oState.Checked = True
            End If
        Else
            SetMainAreaMode(eMainAreaModes.modeClassificationResults, False)

            oState = utmMain.Tools.Item(MENUKEY_MODE_RESULT_MATRIX)
            m_bIgnoreToolEvents = True
            oState.Checked = False
            m_bIgnoreToolEvents = False
        End If
    End Sub
    ''' <summary>
    ''' Follows the same two-path pattern, for the extraction design view. SwitchToFieldDefMode
    ''' calls it with False after checking the main toolbar button.
    ''' </summary>
    Private Sub OnShowExtractionDesign(ByVal bUpdateToolbar As Boolean)
        Dim oState As StateButtonTool

        If bUpdateToolbar Then
            oState = utmMode.Tools.Item(MENUKEY_MODE_EXTRACTION_DESIGN)
            If oState.Checked = False Then
                oState.Checked = True
            End If
        Else
            SetMainAreaMode(eMainAreaModes.modeExtractionDesign, False)

            oState = utmMain.Tools.Item(MENUKEY_MODE_RESULT_MATRIX)
            m_bIgnoreToolEvents = True
            oState.Checked = False
            m_bIgnoreToolEvents = False
        End If
    End Sub
    ''' <summary>
    ''' Follows the same two-path pattern. The validation view refreshes its fields each time it is
    ''' shown.
    ''' </summary>
    Private Sub OnShowValidationRules(ByVal bUpdateToolbar As Boolean)
        Dim oState As StateButtonTool

        If bUpdateToolbar Then
            oState = utmMode.Tools.Item(MENUKEY_MODE_VALIDATION_RULES)
            If oState.Checked = False Then
                oState.Checked = True
            End If
        Else
            SetMainAreaMode(eMainAreaModes.modeValidationRules, False)

            oState = utmMain.Tools.Item(MENUKEY_MODE_RESULT_MATRIX)
            m_bIgnoreToolEvents = True
            oState.Checked = False
            m_bIgnoreToolEvents = False
        End If
    End Sub
    ''' <summary>
    ''' Follows the same two-path pattern. Which rules control appears depends on the tree mode and
    ''' on whether a class is selected.
    ''' </summary>
    Private Sub OnShowDocumentReviewRules(ByVal bUpdateToolbar As Boolean)
        Dim oState As StateButtonTool

        If bUpdateToolbar Then
            oState = utmMode.Tools.Item(MENUKEY_MODE_DOCUMENTREVIEW_RULES)
            If oState.Checked = False Then
                oState.Checked = True
            End If
        Else
            SetMainAreaMode(eMainAreaModes.modeDocumentReviewRules, False)

            oState = utmMain.Tools.Item(MENUKEY_MODE_RESULT_MATRIX)
            m_bIgnoreToolEvents = True
            oState.Checked = False
            m_bIgnoreToolEvents = False
        End If
    End Sub
    ''' <summary>
    ''' Follows the same two-path pattern, for the extraction results view.
    ''' </summary>
    Private Sub OnShowExtractionResults(ByVal bUpdateToolbar As Boolean)
        Dim oState As StateButtonTool

        If bUpdateToolbar Then
            oState = utmMode.Tools.Item(MENUKEY_MODE_EXTRACTION_RESULT)
            If oState.Checked = False Then
                oState.Checked = True
            End If
        Else
            SetMainAreaMode(eMainAreaModes.modeExtractionResults, False)

            oState = utmMain.Tools.Item(MENUKEY_MODE_RESULT_MATRIX)
            m_bIgnoreToolEvents = True
            oState.Checked = False
            m_bIgnoreToolEvents = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' When the caret moves to a folder, the viewer, file name and field definition are cleared,
    ''' and the field view is pointed at the folder.
    ''' </summary>
    Private Sub CtlFileLists_DocNodeCaretChangedToFolder(ByVal oXFolder As CscXFolder) Handles CtlFileLists.DocNodeCaretChangedToFolder
        m_ViewerControl.Clear()
        DisplayFilename("")
        CtlFieldDef.SetDocnode(Nothing, "")
        CtlFieldView.SetFolder(oXFolder, m_Project)
        m_oCurrentDocNode = Nothing
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CtlFileLists1_ProjectChanged() Handles CtlFileLists.ProjectChanged
        SetProjectModified()
    End Sub

    Private Sub CtlFileLists1_ShowOpenTestFolder() Handles CtlFileLists.ShowOpenTestFolder
        OnLoadTestFolder(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub CtlFileLists1_DisplayDocNode(ByVal oDocNode As CscDocNode, ByVal MakeDocViewerVisible As Boolean) Handles CtlFileLists.DisplayDocNode
        m_ViewerControl.ShowDocNode(oDocNode, MakeDocViewerVisible)

        If Not (m_SepViewer Is Nothing) Then
            DocSepDisplay(False)
        End If
    End Sub
    Private Sub CtlFileLists1_DisplayDocNodePage(ByVal oDocNode As CscDocNode, ByVal PageIndex As Int32, ByVal MakeDocViewerVisible As Boolean) Handles CtlFileLists.DisplayDocNodePage
        m_ViewerControl.ShowDocNode(oDocNode, MakeDocViewerVisible)

        ' A page index of 0 or less leaves the viewer on the page ShowDocNode opened.
        If PageIndex > 0 Then
            m_ViewerControl.ShowDocNodePage(PageIndex)
        End If

        ' An open separation viewer is refreshed through DocSepDisplay after every document
        ' change.
        If Not (m_SepViewer Is Nothing) Then
            DocSepDisplay(False)
        End If
    End Sub

    ''' <summary>
    ''' Runs the table creation wizard for a document. On OK it builds a class and locator from the
    ''' wizard's answers and opens the locator dialog.
    ''' </summary>
    Private Sub CtlFileLists1_CreateClassAndTableLocator(ByVal oXDoc As CscXDocument) Handles CtlFileLists.CreateClassAndTableLocator
        If m_Project.ReadOnly Then
            MsgBox(FrmMainResources.frmMain_lng.WARNING_WriteProtected, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        If Not (m_SepViewer Is Nothing) Then
            DocSepDisplay(False)
        End If

        ' The edit dialog is created once and made an owned form, so it stays above this form and
        ' closes with it.
        If m_oDlgEditDocument Is Nothing Then
            m_oDlgEditDocument = New Galtarix.ProjectExtension.dlgEditDocument
            Me.AddOwnedForm(m_oDlgEditDocument)
        End If

        If Not (oXDoc Is Nothing) Then
            Dim oDlg As New dlgTableCreationWizard
            Dim dlgRes As DialogResult
            Dim sClassName As String
            Dim sLocatorName As String
            Dim sLocatorRange As String
            Dim sDocFormatFileToUse As String

            sClassName = ""
            sLocatorName = ""
            sLocatorRange = ""
            sDocFormatFileToUse = ""

            ' The four strings start empty. After OK they supply the class name, locator name,
            ' locator range and format file used below.
            dlgRes = oDlg.Start(New Galtarix.Shared.MetaWindowWinForms(Me), m_Project, oXDoc, sClassName, sLocatorName, sLocatorRange, sDocFormatFileToUse, False)
            oDlg.Dispose()
            oDlg = Nothing

            If dlgRes = Windows.Forms.DialogResult.OK Then
                SwitchToFieldDefMode()
                CreateClass(sClassName, sLocatorName)

                ' This relies on CreateClass having added a class under sClassName, which is then
                ' looked up again by name.
                m_DropClassId = m_Project.ClassByName(sClassName).ClassID
                ' ReDim with bound 1 gives two slots. Only slot 0 receives this document's file
                ' name before the learn-set drop.
                ReDim m_AddToTrainSetFilenames(1)
                m_AddToTrainSetFilenames(0) = oXDoc.FileName
                DropFilesToLearnset(FileDropMode.FileDropModeImageOnly)

                CreateLocator(sClassName, sLocatorRange, sDocFormatFileToUse, oXDoc)

                UpdateClassTree()
                ' A negative index means the class was not found in the tree. Then no caret change
                ' or selection happens, but the locator dialog still opens.
                Dim nIndex As Integer = ClassTree.FindStringExact(1, 0, sClassName)
                If (nIndex >= 0) Then
                    ' The caret-change handler is called directly before the list index and
                    ' selection are set.
                    ClassTree_CaretChange(ClassTree, New _IMpsTreeGridEvents_CaretChangeEvent(nIndex))
                    ClassTree.ListIndex = nIndex
                    ClassTree.set_Selected(nIndex, True)
                End If

                CtlFieldDef.DisplayLocatorDialog(sLocatorRange)
            End If

        End If
    End Sub

    Private Sub CtlFileLists1_ExtractionSampleDocCountChanged() Handles CtlFileLists.ExtractionSampleDocCountChanged
        ' The sample count is refreshed only in invoice application mode.
        If m_ApplicationMode = ApplicationMode.AppModeInvoice Then
            UpdateSampleDocCount()
        End If
    End Sub

    Private Sub SwitchToFieldDefMode()
        Dim oState As StateButtonTool

        ' The main toolbar button is checked without raising the ignore flag, and the view then
        ' switches through OnShowExtractionDesign(False).
        oState = utmMain.Tools.Item(MENUKEY_MODE_EXTRACTION_DESIGN)
        oState.Checked = True
        OnShowExtractionDesign(False)

    End Sub

    ''' <summary>
    ''' Returns the first table-type field, in index order, that has a table. Example: fields [text,
    ''' table with no table, table T] return T. With no fields, or no such field, it returns
    ''' Nothing.
    ''' </summary>
    Private Function GetTable(ByVal oXDoc As CscXDocument) As CscXDocTable

        For i As Integer = 0 To oXDoc.Fields.Count - 1
            If (oXDoc.Fields.ItemByIndex(i).FieldType = CscExtractionFieldType.CscFieldTable) Then
                If Not (oXDoc.Fields.ItemByIndex(i).Table Is Nothing) Then
                    Return oXDoc.Fields.ItemByIndex(i).Table
                End If
            End If
        Next

        Return Nothing

    End Function


End Class
