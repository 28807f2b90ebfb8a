' Shows and edits document lists for a user control. Toolbar combos pick a view or an extraction
' training folder, and classification results are written into the batch view or into one of three
' tree grids, chosen by m_CurrentFileList. Test folders are loaded into the batch view. The
' selection tree is filled either from a benchmark node array (m_SelNodeList) or from a clustered
' node list (m_SelNodesClustered). Each tree row's ItemData holds its index into whichever list
' m_SelListMode names, which is how GetSelectionRootNode maps a row back to its node. Saving
' writes the root folder and documents, and only when every save succeeds are the files queued in
' m_sXDocumentsToDelete removed.
#Region " Imports "

Imports System.Resources
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc


Imports System.Text
Imports Galtarix.Shared
Imports System.IO
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Mailroom.Common.BatchEditing
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Memphis.TreeGrid

#End Region

Friend Partial Class ctlFileLists
    Inherits System.Windows.Forms.UserControl

#Region " Member Variables "

#End Region

    ''' <summary>
    ''' Handles two combo tools. The combo position is never used directly as a view index; it goes
    ''' through m_ViewMapping. Folder entry 0 loads with an empty name, and later entries load by
    ''' their display text.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolValueChanged(sender As Object, e As ToolEventArgs) Handles utmFileLists.ToolValueChanged
        Dim ComboTool As ComboBoxTool

        If e.Tool.Key = "cmbViews" Then
            ComboTool = DirectCast(e.Tool, ComboBoxTool)
            ' SelectedIndex is -1 when the combo has no current item, so nothing is mapped or
            ' raised.
            If ComboTool.SelectedIndex > -1 Then
                m_SelViewIndex = m_ViewMapping(ComboTool.SelectedIndex)
                RaiseEvent NewViewSelected(m_SelViewIndex)
            End If
        End If

        If e.Tool.Key = "cmbFolders" Then
            ComboTool = DirectCast(e.Tool, ComboBoxTool)
            ' An empty selection does nothing. Position 0 is the entry that passes "" to
            ' LoadExractionTrainingFolder instead of a display text.
            If ComboTool.SelectedIndex = -1 Then
                Return
            ElseIf ComboTool.SelectedIndex = 0 Then
                LoadExractionTrainingFolder("")
            Else
                Dim oItem As ValueListItem = ComboTool.SelectedItem
                ' An entry whose display text is empty is ignored rather than passed on as a
                ' folder name.
                If Len(oItem.DisplayText) > 0 Then
                    LoadExractionTrainingFolder(oItem.DisplayText)
                End If
            End If
        End If

    End Sub

    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmFileLists.BeforeToolbarListDropdown
        ' Cancels any attempts to drop down toolbars
        e.Cancel = True
    End Sub

    Private Sub UltraToolbarsManager1_BeforeDisplayCustomizeDialog(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs) Handles utmFileLists.BeforeDisplayCustomizeDialog
        ' Cancels any attempts to display the customize dialog
        e.Cancel = True
    End Sub

    Private Sub UltraToolbarsManager1_BeforeDisplayMoreItemsDialog(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.CancelableToolEventArgs) Handles utmFileLists.BeforeDisplayMoreItemsDialog

        ' Cancels any attempts to open the More Items dialog
        e.Cancel = True

    End Sub


    ''' <summary>
    ''' Only records the folder and refreshes the header. Unlike LoadTestFolder, it does not refill
    ''' the batch view.
    ''' </summary>
    Public Sub SetCurrentTestFolder(ByVal TestFolder As clsTestFolder)
        m_CurrentTestFolder = TestFolder
        SetHeaderTextFromTestFolder()
    End Sub

    Private Sub SetHeaderTextFromTestFolder()
        ' With no folder or an empty path, the header's second part is blank. Otherwise it is path
        ' plus mask, so Path "C:\Test" and FileMask "*.tif" give "C:\Test [*.tif]".
        If m_CurrentTestFolder Is Nothing OrElse String.IsNullOrEmpty(m_CurrentTestFolder.Path) Then
            SetHeaderText(m_oResMgr.GetString("HEADER_TestDocuments"), "")
        Else
            SetHeaderText(m_oResMgr.GetString("HEADER_TestDocuments"), String.Format("{0} [{1}]", m_CurrentTestFolder.Path, m_CurrentTestFolder.FileMask))
        End If
    End Sub

    Public Function GetCurrentTestFolder() As clsTestFolder
        Return m_CurrentTestFolder
    End Function

    Public Sub BatchViewSelectObject(ByVal eObjectType As Mailroom.Common.BatchEditing.ObjectType, ByVal nGlobalIndex As Integer, ByVal nPageIndex As Integer)
        BatchView.SelectObject(eObjectType, nGlobalIndex, nPageIndex)
    End Sub

    'Loops the displayed documents to clear the classification results
    Public Sub ClearClsResults()
        If BatchView.XRootFolder Is Nothing Then Return

        Dim i As Integer
        Dim XDocInfo As XDoc.CscXDocInfo
        Dim Index As Integer

        ' Walks every document of the root folder by global index and finds its batch-view row
        ' through GetIndexOfObject. It then blanks column 1 (class, with the not-classified icon)
        ' and column 2 (confidence, no picture) and clears that row's field columns.
        For i = 0 To DirectCast(BatchView.XRootFolder, XDoc.ICscXFolder).GetTotalDocumentCount - 1
            XDocInfo = DirectCast(BatchView.XRootFolder, XDoc.ICscXFolder).GetDocInfoByGlobalIndex(i)
            Index = BatchView.GetIndexOfObject(XDocInfo, True)

            BatchView.SetCellText(Index, 1, " ")
            BatchView.SetCellPictureIDispatch(Index, 1, Doc_NotClassified_Icon)
            BatchView.SetCellText(Index, 2, " ")
            BatchView.SetCellPictureIDispatch(Index, 2, Nothing)
            m_FieldChooser.ClearFields(BatchView, Index)
        Next i

    End Sub

    'Puts classification results into the batchview
    Public Sub UpdateFileList(ByVal ClassName As String, ByVal Res As CscResult)
        Dim TreeGrid As AxMpsTreeGrid
        Dim Index As Integer
        Dim Confidence As Double

        ' In XFolder mode the index-less overloads target the batch view's current document. The
        ' result is also stored on the XDocument, so it travels with the document when saved.
        If m_CurrentFileList = DocViewerSource.DocViewerFromXFolder Then
            If Len(ClassName) > 0 Then
                BatchView.SetCellText(1, ClassName)
                BatchView.SetCellPictureIDispatch(1, Doc_Classfied_Icon)

                ' Confidence comes from the first final class when one exists, else from the
                ' best-confidence entry at position 0. A value of 0.873 is shown as "87.3%".
                If Res.FinalClassCount > 0 Then Confidence = Res.Confidence(Res.FinalClassId(0)) Else Confidence = Res.BestConfidence(0)
                BatchView.SetCellText(2, Confidence.ToString("0.0%"))
                BatchView.SetCellPictureIDispatch(2, Nothing)
                m_FieldChooser.RenderFields(BatchView.XDocInfo, BatchView, -1)
                DirectCast(BatchView.XDocInfo.XDocument, XDoc.ICscXDocument).ClassificationResult = DirectCast(Res, XDoc.ICscResult)
            Else
                BatchView.SetCellText(1, " ")
                BatchView.SetCellPictureIDispatch(1, Doc_NotClassified_Icon)
                BatchView.SetCellText(2, " ")
                m_FieldChooser.ClearFields(BatchView, -1)
                BatchView.SetCellPictureIDispatch(2, Nothing)
            End If
            Return
        End If


        ' Any other source has no grid to update, so the method returns without changes.
        If m_CurrentFileList = DocViewerSource.DocViewerFromTrainset Then
            TreeGrid = Tree_Trainset
        ElseIf m_CurrentFileList = DocViewerSource.DocViewerFromSelection Then
            TreeGrid = Tree_Selection
        ElseIf m_CurrentFileList = DocViewerSource.DocViewerFromExtrationTrainset Then
            TreeGrid = Tree_Extraction
        Else
            Return
        End If

        Index = TreeGrid.ListIndex
        ' ListIndex -1 means the grid has no current row to write into.
        If Index = -1 Then Return

        If Len(ClassName) > 0 Then
            TreeGrid.set_CellPicture(Index, 0, Me.picClassified.Image)
            TreeGrid.set_CellText(Index, COL_CLASS, ClassName)
            ' When Res is Nothing, only the class text and classified picture are set, and the
            ' confidence cell keeps its old text.
            If Not Res Is Nothing Then
                ' A result with no confidences overrides the passed class name and resets the row
                ' to the unknown state.
                If Res.NumberOfConfidences > 0 Then
                    If Res.FinalClassCount > 0 Then Confidence = Res.Confidence(Res.FinalClassId(0)) Else Confidence = Res.BestConfidence(0)
                    TreeGrid.set_CellText(Index, COL_CONFIDENCE, Confidence.ToString("0.0%"))
                Else
                    TreeGrid.set_CellText(Index, COL_CLASS, " ")
                    TreeGrid.set_CellPicture(Index, 0, Me.picFileUnknown.Image)
                    TreeGrid.set_CellPicture(Index, COL_CLASS, Nothing)
                    TreeGrid.set_CellText(Index, COL_CONFIDENCE, " ")
                End If
            End If
        Else
            TreeGrid.set_CellText(Index, COL_CLASS, " ")
            TreeGrid.set_CellText(Index, COL_CONFIDENCE, " ")
            TreeGrid.set_CellPicture(Index, 0, Me.picFileUnknown.Image)
            TreeGrid.set_CellPicture(Index, COL_CLASS, Nothing)
        End If

    End Sub

#Region " FileList Management "

    Public Function GetFileListCount() As Integer
        ' Zero when no root folder is loaded, so callers can loop without a null check.
        If BatchView.XRootFolder Is Nothing Then Return 0

        Return DirectCast(BatchView.XRootFolder, XDoc.ICscXFolder).GetTotalDocumentCount
    End Function

    Public Function GetFileListIndex() As Integer
        ' -1 signals that no document is current in the batch view.
        If BatchView.XDocInfo Is Nothing Then Return -1

        Return BatchView.XDocInfo.GlobalIndex

    End Function

    ''' <summary>
    ''' Returns False when no test folder was ever set. Otherwise it forces DocType back to ftAuto
    ''' so LoadTestFolder resolves the type again before refilling.
    ''' </summary>
    Public Function ReloadTestFolder() As Boolean
        If m_CurrentTestFolder Is Nothing Then Return False

        If m_CurrentTestFolder IsNot Nothing Then m_CurrentTestFolder.DocType = clsTestFolder.eFileType.ftAuto
        LoadTestFolder(m_CurrentTestFolder)
        Return True
    End Function

    ''' <summary>
    ''' m_CurrentTestFolder is set before the Try, so it keeps the new folder even when loading
    ''' fails. Errors are shown in a message box rather than thrown to the caller.
    ''' </summary>
    Public Sub LoadTestFolder(ByVal TestFolder As clsTestFolder)
        m_CurrentTestFolder = TestFolder

        Try
            ' Both ftAuto and ftXFD folders go through ResolveAutomaticDocType before the batch
            ' view is filled.
            If TestFolder IsNot Nothing AndAlso (TestFolder.DocType = clsTestFolder.eFileType.ftAuto Or TestFolder.DocType = clsTestFolder.eFileType.ftXFD) Then TestFolder.ResolveAutomaticDocType()
            FillBatchView(m_CurrentTestFolder)
            ' After the batch view holds the XFD root folder, the project initializes fields on it
            ' and on all its subfolders.
            If TestFolder IsNot Nothing AndAlso TestFolder.DocType = clsTestFolder.eFileType.ftXFD Then Me.m_oProject.InitializeFolderFieldsRecursive(BatchView.XRootFolder)
            EnableTools()
            ' An empty class name and status text clear the display left over from the previous
            ' folder.
            RaiseEvent DisplayClassName("", 0)
            RaiseEvent UpdateStatusBarPanel2("")
        Catch Exp As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(String.Format(m_oResMgr.GetString("ERROR_CannotLoadFolder"), Exp.Message), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
        End Try

    End Sub

#End Region

#Region " Selection list Management "

    ''' <summary>
    ''' The current row's ItemData is an index into the list that matches m_SelListMode. Any other
    ''' mode returns Nothing.
    ''' </summary>
    Public Function GetSelectionRootNode() As CscDocNode
        Select Case m_SelListMode
            Case eSelectionSource.SelectionSourceBenchmark
                Return m_SelNodeList(GetSelectionSelectedItemData())

            Case eSelectionSource.SelectionSourceImgClustering
                Return m_SelNodesClustered(GetSelectionSelectedItemData())
        End Select

        Return Nothing

    End Function

    ''' <summary>
    ''' Copies the incoming nodes into a new m_SelNodeList, casting each to CscDocNode. An empty
    ''' array (UBound -1, count 0) clears the tree and nodes instead. The training-set flag, class
    ''' id and view index are stored in every case.
    ''' </summary>
    Public Sub CopySelNodes(ByVal NodeList() As Galtarix.Cascade.Project.ICscDocNode, ByVal bIsTrainingSet As Boolean, ByVal DefClassId As Integer, ByVal SelectedViewIndex As Integer)
        Dim nDocNodeCount As Integer = UBound(NodeList) + 1

        If nDocNodeCount > 0 Then
            ReDim m_SelNodeList(UBound(NodeList))

            For i As Integer = 0 To nDocNodeCount - 1
                m_SelNodeList(i) = DirectCast(NodeList(i), CscDocNode)
            Next

            FillSelectionListFromSelection()
        Else
            ClearSelection()
            ClearSelNodes()
        End If

        m_bSelectionIsTrainingSet = bIsTrainingSet
        m_SelectionSourceClassId = DefClassId
        m_SelectedSelectedViewIndex = SelectedViewIndex
        ' Move and Delete are enabled only for a non-empty training-set selection.
        If m_bSelectionIsTrainingSet AndAlso nDocNodeCount > 0 Then
            Me.utmFileLists.Tools("MoveDocument").SharedProps.Enabled = True
            Me.utmFileLists.Tools("DeleteDocuments").SharedProps.Enabled = True
        Else
            Me.utmFileLists.Tools("MoveDocument").SharedProps.Enabled = False
            Me.utmFileLists.Tools("DeleteDocuments").SharedProps.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Assigns the caller's array itself rather than copying it. Move and Delete are enabled
    ''' whenever an array is given, whatever bIsTrainingSet says.
    ''' </summary>
    Public Sub CopySelNodesFromExtraction(ByVal NodeList() As CscDocNode, ByVal bIsTrainingSet As Boolean)
        If NodeList IsNot Nothing Then
            m_SelNodeList = NodeList
            FillSelectionListFromSelection()
            Me.utmFileLists.Tools("MoveDocument").SharedProps.Enabled = True
            Me.utmFileLists.Tools("DeleteDocuments").SharedProps.Enabled = True
        Else
            Me.utmFileLists.Tools("MoveDocument").SharedProps.Enabled = False
            Me.utmFileLists.Tools("DeleteDocuments").SharedProps.Enabled = False
            ClearSelection()
            ClearSelNodes()
        End If

        m_bSelectionIsTrainingSet = bIsTrainingSet
    End Sub


    Public Sub ClearSelNodes()
        ' ReDim to (0) leaves a one-element array holding Nothing, so GetSelNodesUbound reports 0,
        ' not -1, after clearing.
        ReDim m_SelNodeList(0)
    End Sub

    Public Function GetSelNodesUbound() As Integer
        Return UBound(m_SelNodeList)
    End Function

    ''' <summary>
    ''' Fills the selection tree from m_SelNodesClustered, which must first be set through
    ''' SetSelNodesClustered. Each row's ItemData is its list index and its tag is the full path.
    ''' </summary>
    Public Sub FillSelectionListFromClustering()

        m_SelListMode = eSelectionSource.SelectionSourceImgClustering
        m_bSelectionIsTrainingSet = False

        Try
            Tree_Selection.Clear()
            Tree_Selection.ButtonStyle = ButtonStyleConstants.pvTextButton
            ' BulkUpdate stays on for the whole fill and is switched off only after the column
            ' sizing and ListIndex are set.
            Tree_Selection.BulkUpdate = True
            Dim Index As Integer, LastClassId As Integer
            Dim Row As Integer, CurClassId As Integer
            Dim FileName As String
            Dim DocNode As CscDocNode
            Dim ItemData As Integer
            Dim Path As String
            Dim FileInfo As FileInfo

            FileName = ""
            LastClassId = -1
            Row = 0

            For Index = 0 To m_SelNodesClustered.Count - 1
                DocNode = m_SelNodesClustered(Index)
                Path = GetPathFromDocNode(DocNode)
                FileInfo = New FileInfo(Path)
                ItemData = Tree_Selection.AddItem(FileInfo.Name)
                Tree_Selection.set_ItemData(ItemData, Index)
                Tree_Selection.set_ItemDataTag(ItemData, Path)


                If FileInfo.Extension.ToUpper = ".PDF" Then
                    Tree_Selection.set_CellPicture(ItemData, 0, Me.picPdfFile.Image)
                Else
                    Tree_Selection.set_CellPicture(ItemData, 0, Me.picImageFile.Image)
                End If
                ' Grouping compares only with the previous node, so clusters form only when nodes
                ' with equal DefClassID are adjacent. The first of a run is a level-0 row and the
                ' rest are level-1 children.
                CurClassId = DocNode.DefClassID
                If CurClassId = LastClassId Then
                    Tree_Selection.set_ItemLevel(ItemData, 1)
                Else
                    Tree_Selection.set_ItemLevel(ItemData, 0)
                    LastClassId = CurClassId
                    Row = Row + 1
                End If
                ' Every row, parent or child, shows the cluster label formatted from the
                ' "Cluster{0}" resource with its DefClassID.
                FileName = String.Format(m_oResMgr.GetString("Cluster{0}"), CurClassId)
                Tree_Selection.set_CellText(ItemData, 1, FileName)
                ' Row counts cluster starts, so whole clusters alternate shading. DefClassIDs
                ' 3,3,5,5,7 give Row 1,1,2,2,3, and only the two rows of cluster 5 get the grey
                ' background in columns 0 to 2.
                If (Row Mod 2 = 0) Then
                    Tree_Selection.set_CellBackColor(ItemData, 0, Convert.ToUInt32(RGB(180, 180, 180)))
                    Tree_Selection.set_CellBackColor(ItemData, 1, Convert.ToUInt32(RGB(180, 180, 180)))
                    Tree_Selection.set_CellBackColor(ItemData, 2, Convert.ToUInt32(RGB(180, 180, 180)))
                End If
            Next
            Tree_Selection.MakeRowHeaderOptimal()
            Tree_Selection.MakeColumnOptimal(0)
            Tree_Selection.ListIndex = 0
            Tree_Selection.BulkUpdate = False
            If Tree_Selection.ListCount > 0 Then
                ' The caret handler is called directly for row 0 so that whatever depends on the
                ' current row updates at once. The row is then marked selected.
                Tree_Selection_CaretChange(Tree_Selection, New _IMpsTreeGridEvents_CaretChangeEvent(0))
                Tree_Selection.set_Selected(0, True)
            End If
        Catch Exp As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(Exp, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the selection tree from m_SelNodeList in benchmark mode. Each row shows the file name,
    ''' with its index as ItemData and its full path as tag, and class and confidence come from the
    ''' node's stored classification.
    ''' </summary>
    Public Sub FillSelectionListFromSelection()
        Dim i As Integer, Confidence As Single, NewFileName As String, ClsValue As String
        Dim Res As CscResult
        Dim ClassId As Integer, FileName As String
        Dim DocNode As CscDocNode, ItemData As Integer

        m_SelListMode = eSelectionSource.SelectionSourceBenchmark

        Try
            Tree_Selection.Clear()

            ' An empty array (UBound -1) leaves the tree cleared with no rows and no caret call.
            If UBound(m_SelNodeList) > -1 Then
                Tree_Selection.BulkUpdate = True

                For i = 0 To UBound(m_SelNodeList)
                    DocNode = m_SelNodeList(i)
                    FileName = GetPathFromDocNode(DocNode)
                    NewFileName = New FileInfo(FileName).Name
                    ItemData = Tree_Selection.AddItem(NewFileName)
                    Tree_Selection.set_ItemData(ItemData, i)
                    Tree_Selection.set_ItemDataTag(ItemData, FileName)
                    ClassId = DocNode.ClsClassID
                    ' A class is shown only when ClsClassID is positive and the project still has
                    ' that class. Otherwise the row is marked unknown.
                    If ClassId > 0 AndAlso ClassExistById(ClassId) Then
                        ClsValue = m_oProject.ClassByID(ClassId).Name
                        Tree_Selection.set_CellText(ItemData, COL_CLASS, ClsValue)
                        Tree_Selection.set_CellPicture(ItemData, 0, Me.picClassified.Image)
                        ' The result is read under the project's classification tag. Confidence
                        ' uses the same final-class-first rule as UpdateFileList, and a result
                        ' with no confidences resets the row to unknown.
                        Res = DocNode.GetResult(m_oProject.ClsResultRepTag)
                        If Res.NumberOfConfidences > 0 Then
                            If Res.FinalClassCount > 0 Then Confidence = Res.Confidence(Res.FinalClassId(0)) Else Confidence = Res.BestConfidence(0)
                            Tree_Selection.set_CellText(ItemData, COL_CONFIDENCE, Confidence.ToString("0.0%"))
                        Else
                            Tree_Selection.set_CellText(ItemData, COL_CLASS, " ")
                            Tree_Selection.set_CellText(ItemData, COL_CONFIDENCE, " ")
                            Tree_Selection.set_CellPicture(ItemData, 0, Me.picFileUnknown.Image)
                        End If
                    Else
                        Tree_Selection.set_CellText(ItemData, COL_CLASS, " ")
                        Tree_Selection.set_CellText(ItemData, COL_CONFIDENCE, " ")
                        Tree_Selection.set_CellPicture(ItemData, 0, Me.picFileUnknown.Image)
                    End If
                Next

                Tree_Selection.MakeRowHeaderOptimal()
                Tree_Selection.MakeColumnOptimal(0)
                Tree_Selection.ListIndex = 0
                Tree_Selection.BulkUpdate = False
                If Tree_Selection.ListCount > 0 Then
                    Tree_Selection_CaretChange(Tree_Selection, New _IMpsTreeGridEvents_CaretChangeEvent(0))
                    Tree_Selection.set_Selected(0, True)
                End If
            End If
        Catch Exp As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(Exp, "", "", False)
        End Try

    End Sub

    Public Function GetSelectionCount() As Integer
        Return Me.Tree_Selection.ListCount
    End Function

    ''' <summary>
    ''' Returns the number of documents in the selected batch - 0 if nothing is selected
    ''' </summary>
    Public Function GetFileListSelectedDocumentsCount() As Integer
        Return BatchView.GetSelectedDocumentCount()
    End Function

    Public Function GetFileListSelected(ByVal OT As Mailroom.Common.BatchEditing.ObjectType) As List(Of String)
        Return BatchView.GetSelected(OT)
    End Function

    Public Function GetXDocInfosByIdentifiers(ByVal Identifiers As List(Of String)) As List(Of XDoc.CscXDocInfo)
        Return BatchView.GetXDocInfosByIdentifiers(Identifiers)
    End Function

    Public Function GetXFolderByIdentifier(ByVal sIdentifier As String) As XDoc.CscXFolder
        Return BatchView.GetXFolderByIdentifier(sIdentifier)
    End Function

    Public Function GetXDocInfoByIdentifier(ByVal sIdentifier As String) As XDoc.CscXDocInfo
        Return BatchView.GetXDocInfoByIdentifier(sIdentifier)
    End Function

    Public Function GetFileListSelectedDocument(ByVal Index As Integer) As CscXDocInfo
        Return BatchView.GetSelectedDocument(Index)
    End Function

    Public Function GetFileListSelectedFoldersCount() As Integer
        Return BatchView.GetSelectedFolderCount()
    End Function

    Public Function GetFileListSelectedFolder(ByVal Index As Integer) As CscXFolder
        Return BatchView.GetSelectedFolder(Index)
    End Function

    Public Function IsBatchMultiSelected() As Boolean
        Return BatchView.IsBatchMultiSelected
    End Function

    Public Function GetSelectionIndex() As Integer
        Return Me.Tree_Selection.ListIndex
    End Function

    Public Function GetSelectionSelectedItemData() As Integer
        ' Returns the row's list index, not the row number. After clustering, row 4 may carry
        ' ItemData 4 while belonging to a child level.
        Return Me.Tree_Selection.get_ItemData(Me.Tree_Selection.ListIndex)
    End Function

#End Region

    Public Sub SetSelNodesClustered(ByVal SelNodesClustered As List(Of CscDocNode))
        ' Keeps a reference to the caller's list; FillSelectionListFromClustering reads it later.
        m_SelNodesClustered = SelNodesClustered
    End Sub

    ''' <summary>
    ''' Filter options are saved only for a writable project that has a file name. The samples
    ''' database is closed before ShowNewSamples runs.
    ''' </summary>
    Public Sub ClearNewSamples()
        If Not (m_oFilterOptionsGeneric Is Nothing) Then
            If Not m_oProject.ReadOnly AndAlso Len(m_oProject.FileName) > 0 Then
                m_oFilterOptionsGeneric.SaveToDataSet()
            End If
        End If
        If Not (m_oNewSamplesDB Is Nothing) Then
            m_oNewSamplesDB.Close()
        End If
        ShowNewSamples()
    End Sub

    Private Sub OnBVRenameFolder()
        BatchView.RenameFolder()
    End Sub

    ''' <summary>
    ''' Saves the selection. The root folder is saved only in Batch mode with a batch selected, and
    ''' then its top-level document count is recorded. The selected documents are saved without
    ''' checking their Modified flag.
    ''' </summary>
    Private Sub OnBVSaveSelectedItems()
        If m_XRootFolder Is Nothing Then Return
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' And evaluates both sides, so the batch-view selection properties are read even outside
        ' Batch mode.
        If m_ViewMode = eViewMode.Batch And (BatchView.IsBatchSelected Or BatchView.IsBatchMultiSelected) Then
            If Not SaveRootFolder() Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Return
            End If
            m_rootFolderInitialDocsCount = DirectCast(m_XRootFolder, XDoc.ICscXFolder).DocInfos.Count
        End If

        For i As Integer = 0 To BatchView.GetSelectedDocumentCount() - 1
            ' The first failed save stops the loop and returns, so queued obsolete files are not
            ' deleted after a partial save.
            If Not SaveDocumentInfo(BatchView.GetSelectedDocument(i), False) Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Return
            End If
        Next

        DeleteObsoleteDocuments()

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Like OnBVSaveSelectedItems, but it walks every document in the tree by global index and
    ''' saves only those flagged as modified.
    ''' </summary>
    Private Sub OnBVSaveAll()
        If m_XRootFolder Is Nothing Then Return
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        If m_ViewMode = eViewMode.Batch Then
            If Not SaveRootFolder() Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Return
            End If
            m_rootFolderInitialDocsCount = DirectCast(m_XRootFolder, XDoc.ICscXFolder).DocInfos.Count
        End If

        For i As Integer = 0 To DirectCast(m_XRootFolder, XDoc.ICscXFolder).GetTotalDocumentCount() - 1
            If Not SaveDocumentInfo(DirectCast(m_XRootFolder, XDoc.ICscXFolder).GetDocInfoByGlobalIndex(i), True) Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Return
            End If
        Next

        DeleteObsoleteDocuments()

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' A failed save is reported in a message box and returns False, so callers stop before saving
    ''' documents.
    ''' </summary>
    Private Function SaveRootFolder() As Boolean
        Try
            DirectCast(m_XRootFolder, XDoc.ICscXFolder).Save()
        Catch ex As Exception
            MsgBox(String.Format(m_oResMgr.GetString("ERROR_CannotSaveFolder"), ex.Message), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Return False
        End Try
        Return True
    End Function

    Private Function SaveDocumentInfo(ByVal XDocInfo As XDoc.CscXDocInfo, ByVal CheckIfModified As Boolean) As Boolean
        Dim bSaveDoc As Boolean = True

        ' With CheckIfModified False the document is saved whether or not it changed.
        If CheckIfModified Then bSaveDoc = DirectCast(XDocInfo, XDoc.ICscXDocInfo).Modified

        If bSaveDoc Then
            Try
                DirectCast(XDocInfo.XDocument, XDoc.ICscXDocument).Save()
            Catch ex As Exception
                MsgBox(String.Format(m_oResMgr.GetString("ERROR_CannotSaveFolder"), ex.Message), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                Return False
            End Try
        End If

        Return True
    End Function

    Private Sub DeleteObsoleteDocuments()
        ' Missing files are skipped and delete errors are ignored. The queue is cleared either
        ' way, so a file that could not be deleted is not tried again.
        If m_sXDocumentsToDelete.Count > 0 Then
            For i As Integer = 0 To m_sXDocumentsToDelete.Count - 1
                Dim sFile As String = m_sXDocumentsToDelete(i)
                If System.IO.File.Exists(sFile) Then
                    Try
                        System.IO.File.Delete(sFile)
                    Catch Exp As Exception

                    End Try
                End If
            Next
            m_sXDocumentsToDelete.Clear()
        End If
    End Sub

    Private Sub OnBVShowPages()
        ' The pages setting always follows the state button. The batch is refreshed only in
        ' test-folder mode.
        BatchView.DisplayPages = DirectCast(utmFileLists.Tools("BVShowPages"), StateButtonTool).Checked

        If m_CurrentTestFolder Is Nothing Then Return                'only refresh bacth view in test folder mode

        ' The current document and folder are captured before RefreshBatch so that the same object
        ' can be selected again afterwards by its global index, on page 0.
        Dim oDocInfo As XDoc.CscXDocInfo = BatchView.XDocInfo
        Dim oFolder As XDoc.CscXFolder = BatchView.XFolder

        BatchView.DisplayRowNumbers = True 'changing display row numbers in test  mode will not change this setting
        BatchView.RefreshBatch()

        If oDocInfo IsNot Nothing Then
            BatchView.SelectObject(Mailroom.Common.BatchEditing.ObjectType.Document, oDocInfo.GlobalIndex, 0)
        ElseIf oFolder IsNot Nothing Then
            BatchView.SelectObject(Mailroom.Common.BatchEditing.ObjectType.Folder, oFolder.GlobalIndex, 0)
        End If
    End Sub

    Private Sub OnBVSplit()
        BatchView.Split()
    End Sub

    Private Sub OnBVCut()
        BatchView.Cut()
    End Sub

    Private Sub OnBVDelete()
        BatchView.Delete()
        ' After the delete, listeners get the batch view's page index so they can move to the page
        ' that is now current.
        RaiseEvent DocNodePageCaretChanged(BatchView.PageIndex)
    End Sub

    Private Sub OnBVMerge()
        BatchView.Merge()
    End Sub
End Class
