' Handles the events of this control's tree-grid lists and its batch view. Each tree-grid row
' keeps a document id in ItemData, and that id is looked up in shared collections: m_SelNodeList
' or m_SelNodesClustered for the selection list, m_TrainList for the learnset list, and
' m_oTrainDocNodes and m_oTrainDocs for the new-samples list. These lookups supply file lists for
' outgoing drags and nodes for the DocNodeCaretChanged and DisplayDocNode events. Drops on the
' learnset list go into the learnset through modClsTrainSet, and then the list is rebuilt. For the
' batch view, the handlers fill the class and confidence columns, which are cached on the document
' info, and set which batch context-menu tools are shown or enabled before a popup opens.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.Cascade.Stat
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Shared
Imports Galtarix.ProjectExtension
Imports Galtarix.Memphis.TreeGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project


Partial Class ctlFileLists
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Fills the drag data only when the file-list format is requested. The path of every selected
    ''' row is added. Which collection resolves a row's document id depends on m_SelListMode:
    ''' benchmark mode uses m_SelNodeList and image-clustering mode uses m_SelNodesClustered.
    ''' </summary>
    Private Sub Tree_Selection_OLESetData(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_OLESetDataEvent) Handles Tree_Selection.OLESetData
        Dim sFilename As String
        Dim lIndex As Integer
        Dim lDocId As Integer
        Dim oDocNode As CscDocNode = Nothing

        Dim lFormat As Short = e.format
        Dim DataObject As IMpsTGDataObject = e.pData

        If lFormat = vbCFFiles Then

            Try
                ' Clears first, so a second request for the same drag does not add the files
                ' twice.
                DataObject.Files.Clear()
                Dim lClassCount As Integer = Tree_Selection.SelCount
                Dim lClassLoop As Integer
                For lClassLoop = 0 To lClassCount - 1
                    ' ListSelection maps the n-th selected entry to a row index; rows that come
                    ' back as -1 are skipped.
                    lIndex = (Tree_Selection.ListSelection(lClassLoop))
                    If lIndex <> -1 Then
                        lDocId = Tree_Selection.ItemData(lIndex)
                        Select Case m_SelListMode
                            Case eSelectionSource.SelectionSourceBenchmark
                                oDocNode = m_SelNodeList(lDocId)
                            Case eSelectionSource.SelectionSourceImgClustering
                                oDocNode = m_SelNodesClustered.Item(lDocId)
                        End Select
                        sFilename = GetPathFromDocNode(oDocNode)
                        DataObject.Files.Add(sFilename)
                    End If
                Next lClassLoop
            Catch ex As Exception
                ' The cursor is reset before the error dialog, so a wait cursor set elsewhere does
                ' not stay during the message.
                Cursor = System.Windows.Forms.Cursors.Default
                dlgErrorMessage.ShowErrorEx(ex, "", "", False)
            End Try

        End If

    End Sub


    Private Sub Tree_Selection_KeyPressEvent(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_KeyPressEvent) Handles Tree_Selection.KeyPressEvent

        Dim KeyAscii As Short = e.keyAscii
        If (KeyAscii = 1) Then ' CONTROL-A: Select All
            OnSelectAll()
        End If

    End Sub


    Private Sub Tree_Trainset_ItemClickAgain(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles Tree_Trainset.ItemClickAgain
        ' Clicking the row that is already current raises the same caret notification as moving
        ' the caret onto it.
        Tree_Trainset_Show(e.index)
    End Sub

    Private Sub Tree_Trainset_CaretChange(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_Trainset.CaretChange
        Tree_Trainset_Show(eventArgs.index)
    End Sub

    Private Sub Tree_Trainset_Show(Index As Integer)
        ' Reports the row position, the total row count and the learnset node found through the
        ' row's ItemData id. The final False is the same flag passed by the new-samples caret
        ' handler.
        RaiseEvent DocNodeCaretChanged(Index, Tree_Trainset.ListCount, m_TrainList.Item(Tree_Trainset.ItemData(Index)), False)
    End Sub

    Private Sub Tree_Trainset_ItemClick(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Trainset.ItemClick

        ' A view index of 0 means no view is selected, so no context menu is offered.
        If m_SelViewIndex = 0 Then Exit Sub

        Dim oViewOptions As clsViewOptions = m_ViewOptions.Item(m_SelViewIndex)
        If oViewOptions Is Nothing Then Exit Sub

        ' The menu opens only for a right click on one of the two area types 6 or 9. Deleting all
        ' documents is always offered; deleting the selection needs a clicked row, and index below
        ' 0 means no row was hit.
        If (CInt(eventArgs.button) = MPSBtnRight) And ((CInt(eventArgs.areaType) = 9) Or (CInt(eventArgs.areaType) = 6)) Then
            If eventArgs.index < 0 Then
                utmFileLists.Tools("DeleteAllDocuments").SharedProps.Enabled = True
                utmFileLists.Tools("DeleteDocuments").SharedProps.Enabled = False
            Else
                utmFileLists.Tools("DeleteAllDocuments").SharedProps.Enabled = True
                utmFileLists.Tools("DeleteDocuments").SharedProps.Enabled = True
            End If

            utmFileLists.ShowPopup("CMenuLSFiles", Control.MousePosition)
        End If
    End Sub

    Private Sub Tree_Trainset_ItemDblClick(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_ItemDblClickEvent) Handles Tree_Trainset.ItemDblClick

        Try
            ' A left double click on a real row, with index 0 or more, asks the host to display
            ' that row's learnset node.
            If ((eventArgs.button = MPSBtnLeft) And (eventArgs.index >= 0)) Then
                Dim DocId As Integer = Tree_Trainset.ItemData(eventArgs.index)
                RaiseEvent DisplayDocNode(m_TrainList.Item(DocId), True)
            End If
        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

    End Sub

    Private Sub Tree_Trainset_OLEDragDrop(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_OLEDragDropEvent) Handles Tree_Trainset.OLEDragDrop

        Dim oViewOptions As clsViewOptions = Nothing
        Dim sColorImages As New Collection


        ' The effect starts as "none", so every early exit below refuses the drop.
        eventArgs.effect = DROPEFFECT_NONE
        If m_SelViewIndex <= 0 Then Exit Sub
        If m_oClass Is Nothing Then Exit Sub
        If m_oClass.ClassID = 0 Then Exit Sub

        Dim lClassId As Integer = m_oClass.ClassID
        If m_SelViewIndex > 0 Then
            oViewOptions = m_ViewOptions.Item(m_SelViewIndex)
            ' Only learnsets managed by copy accept new samples; a referenced learnset is refused
            ' with a message.
            If oViewOptions.LearnsetManagement <> clsViewOptions.eLSManagement.eLSMCopy Then
                MessageBox.Show(m_oResMgr.GetString("Cannot add to ref learnset"), m_IOEM.MsgBoxTitle)
                eventArgs.effect = DROPEFFECT_NONE
                Exit Sub
            End If
        End If

        ' 1 is the copy effect, the same value marked DROPEFFECT_COPY in
        ' Tree_NewSamples_OLEStartDrag.
        eventArgs.effect = 1
        Dim lSampleLoop As Integer
        If eventArgs.pData.GetFormat(vbCFText) Then

            ' Dropped text is refused for a view whose classifier type is "TiffClassifier";
            ' dropped files go on to the next branch instead.
            If oViewOptions.ClassifierType = "TiffClassifier" Then
                eventArgs.effect = DROPEFFECT_NONE
                Exit Sub
            End If

            If MessageBox.Show(String.Format(m_oResMgr.GetString("Add dropped text?"), m_oClass.Name), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                eventArgs.effect = 1

                ' Adds the dropped text as a sample of the current class. It uses the view's
                ' learnset path, its file mask and the root document of its learnset.
                modClsTrainSet.AddText2Trainset(m_oProject, oViewOptions.LearnsetPath, eventArgs.pData.GetData(vbCFText), lClassId, _
                                         oViewOptions.ExistingLearnsetFilemask, _
                                         oViewOptions.Learnset.RootDoc)

                ' The list's scroll position is saved and restored around DisplayLearnsetDocs, so
                ' rebuilding the list does not jump back to the top.
                lSampleLoop = Tree_Trainset.TopIndex
                DisplayLearnsetDocs(lClassId, 0)
                Tree_Trainset.TopIndex = lSampleLoop

                ' Tells listeners the new row count after the list has been rebuilt.
                RaiseEvent LearnSetChanged(Tree_Trainset.ListCount)
            Else
                eventArgs.effect = DROPEFFECT_NONE
                Exit Sub
            End If


        ElseIf eventArgs.pData.GetFormat(vbCFFiles) Then

            If MessageBox.Show(String.Format(m_oResMgr.GetString("Add dropped files?"), m_oClass.Name), m_IOEM.MsgBoxTitle,
                               MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then

                Dim sObjects As New Collection
                ' Files in the drag data are indexed from 0. Each path goes through
                ' ConvertColorIfNeeded, and its second argument collects paths that are deleted at
                ' the end of this branch.
                For lSampleLoop = 0 To eventArgs.pData.Files.Count - 1
                    sObjects.Add(ConvertColorIfNeeded(eventArgs.pData.Files.Item(lSampleLoop), sColorImages))
                Next lSampleLoop

                eventArgs.effect = 1


                ' Unlike the text branch, the file branch also passes the classifier document type
                ' of the view.
                modClsTrainSet.AddFilelist2Trainset(m_oProject, oViewOptions.LearnsetPath, sObjects, lClassId, _
                                              oViewOptions.ExistingLearnsetFilemask, oViewOptions.ClassifierDocType, _
                                              oViewOptions.Learnset.RootDoc)

                eventArgs.effect = 1
                lSampleLoop = Tree_Trainset.TopIndex
                DisplayLearnsetDocs(lClassId, 0)
                Tree_Trainset.TopIndex = lSampleLoop

                ' A VB Collection is indexed from 1. Every path gathered in sColorImages is
                ' deleted only after the add and the list refresh are done.
                For lSampleLoop = 1 To sColorImages.Count
                    File.Delete(sColorImages.Item(lSampleLoop))
                Next
                RaiseEvent LearnSetChanged(Tree_Trainset.ListCount)
            Else
                eventArgs.effect = DROPEFFECT_NONE
                Exit Sub
            End If

        End If

    End Sub

    ''' <summary>
    ''' Gives drag feedback: a copy effect for learnsets managed by copy. For referenced ones the
    ''' effect stays "none" and the status bar explains why, which matches the rules checked in the
    ''' drop handler.
    ''' </summary>
    Private Sub Tree_Trainset_OLEDragOver(ByVal eventSender As Object, ByVal eventArgs As _IMpsTreeGridEvents_OLEDragOverEvent) Handles Tree_Trainset.OLEDragOver

        eventArgs.effect = DROPEFFECT_NONE
        If m_SelViewIndex <= 0 Then Exit Sub
        If m_oClass Is Nothing Then Exit Sub
        If m_oClass.ClassID = 0 Then Exit Sub

        Try
            Dim oViewOptions As clsViewOptions = m_ViewOptions.Item(m_SelViewIndex)
            If oViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy Then eventArgs.effect = 1
            If oViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMReference Then
                RaiseEvent UpdateStatusBarPanel2(m_oResMgr.GetString("Cannot add documents to referenced learnsets"))
            End If
        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

    End Sub

#Region "TreeControl: New Samples Events"

    Private Sub Tree_NewSamples_OLEStartDrag(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_OLEStartDragEvent) Handles Tree_NewSamples.OLEStartDrag
        ' Only the file-list format is announced here, with no data. The actual paths are supplied
        ' in Tree_NewSamples_OLESetData when a drop target asks for that format.
        e.pData.SetData(, vbCFFiles)
        e.allowedEffects = 1 ' DROPEFFECT_COPY
    End Sub

    ''' <summary>
    ''' Works like the selection-list version, except that every document id is resolved through
    ''' m_oTrainDocNodes.
    ''' </summary>
    Private Sub Tree_NewSamples_OLESetData(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_OLESetDataEvent) Handles Tree_NewSamples.OLESetData
        Dim sFilename As String
        Dim lIndex As Integer
        Dim lDocId As Integer
        Dim lFormat As Short = e.format
        Dim oDocNode As CscDocNode

        Dim DataObject As IMpsTGDataObject = e.pData

        If lFormat = vbCFFiles Then
            Try
                DataObject.Files.Clear()
                Dim lClassCount As Integer = Tree_NewSamples.SelCount
                Dim lClassLoop As Integer
                For lClassLoop = 0 To lClassCount - 1
                    lIndex = (Tree_NewSamples.ListSelection(lClassLoop))
                    If lIndex <> -1 Then
                        lDocId = Tree_NewSamples.ItemData(lIndex)
                        oDocNode = (m_oTrainDocNodes.Item(lDocId))
                        sFilename = GetPathFromDocNode(oDocNode)
                        DataObject.Files.Add(sFilename)
                    End If
                Next lClassLoop
            Catch ex As Exception
                Cursor = System.Windows.Forms.Cursors.Default
                dlgErrorMessage.ShowErrorEx(ex, "", "", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The given index picks the document, while ListIndex is reported as the position.
    ''' m_bSkipCaretChange is True while the event is raised and the "ChangeStateToCompleted" tool's
    ''' check mark is set from the document's Completed state.
    ''' </summary>
    Private Sub Tree_NewSamples_Show(ByVal Index As Integer)
        m_bSkipCaretChange = True
        Dim DocId As Integer = Tree_NewSamples.ItemData(Index)
        RaiseEvent DocNodeCaretChanged(Tree_NewSamples.ListIndex, Tree_NewSamples.ListCount, m_oTrainDocNodes.Item(DocId), False)

        Dim oTrainDoc As TrainDoc
        oTrainDoc = m_oTrainDocs.Item(DocId)
        Dim tDocCompleted As StateButtonTool
        tDocCompleted = utmFileLists.Tools("ChangeStateToCompleted")
        tDocCompleted.Checked = oTrainDoc.Completed
        m_bSkipCaretChange = False
    End Sub

    Private Sub Tree_NewSamples_CaretChange(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_NewSamples.CaretChange
        Tree_NewSamples_Show(e.index)
    End Sub

    ' The sort order of the new-samples list. It starts descending, so the first header click
    ' sorts ascending.
    Private v As SortTypeConstants = SortTypeConstants.MPSSortDescending

    Private Sub Tree_NewSamples_ItemClick(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemClickEvent) Handles Tree_NewSamples.ItemClick

        ' A left click with index -1 is a click outside the rows. Each such click flips the shared
        ' sort order and sorts the children of the root (-1) by the clicked column. For example,
        ' the first click sorts in ascending order and the second in descending order.
        If e.button = MPSBtnLeft And e.index = -1 Then
            If v = SortTypeConstants.MPSSortAscending Then
                v = SortTypeConstants.MPSSortDescending
            Else
                v = SortTypeConstants.MPSSortAscending
            End If
            Tree_NewSamples.SortDependents(-1, e.colNum, v)
        End If
    End Sub

    Private Sub Tree_NewSamples_ItemDblClick(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemDblClickEvent) Handles Tree_NewSamples.ItemDblClick


        Try
            If ((e.button = MPSBtnLeft) And (e.index >= 0)) Then
                Dim DocId As Integer = Tree_NewSamples.ItemData(e.index)
                ' After the host is asked to display the node, the current document view is
                ' refreshed.
                RaiseEvent DisplayDocNode(m_oTrainDocNodes.Item(DocId), True)
                RefreshCurrentDocument()
            End If
        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

    End Sub

    Private Sub Tree_NewSamples_OLEDragOver(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_OLEDragOverEvent) Handles Tree_NewSamples.OLEDragOver
        e.effect = DROPEFFECT_NONE 'Explorer view window cannot accept drag-dropped objects
    End Sub
#End Region

#Region " BatchView events"
    Private Sub BatchView_AfterRotatePage(ByVal pXDocInfo As CscXDocInfo, ByVal PageIndex As Integer, ByVal eRotationInfo As CscRotationInfo) Handles BatchView.AfterRotatePage
        ' After a page is rotated, listeners get the page index so they can redraw that page.
        RaiseEvent DocNodePageCaretChanged(PageIndex)
    End Sub
    ''' <summary>Event to check which XDCs shall be deleted, because of dropping them outside the RecycleBin</summary>
    Private Sub BatchView_DeleteXDocument(ByVal sXDCFilename As String) Handles BatchView.DeleteXDocument
        ' Paths are only collected here; removing them is left to whatever code reads
        ' m_sXDocumentsToDelete.
        m_sXDocumentsToDelete.Add(sXDCFilename)
    End Sub
    Private Sub BatchView_QueryUnloadXDocument(ByRef bCanceled As Boolean, ByVal oXDocInfo As CscXDocInfo) Handles BatchView.QueryUnloadXDocument
        ' Unloading is cancelled for documents that have unsaved changes.
        bCanceled = oXDocInfo.Modified
    End Sub

    ''' <summary>
    ''' Fills the columns for a newly inserted document: column 1 gets the class name and its icon,
    ''' and column 2 gets the confidence. The field chooser then renders its own columns into the
    ''' same arrays.
    ''' </summary>
    Private Sub BatchView_DocumentInsertedIDispatch(ByVal oXDocInfo As CscXDocInfo, ByRef sColumnText() As String, ByRef oCellPictures() As Object) Handles BatchView.DocumentInsertedIDispatch
        Dim value As Object = Nothing
        Dim conf As String = ""
        GetClassInfo(oXDocInfo, sColumnText(1), value, conf)
        If value Is Nothing Then
            oCellPictures(1) = Nothing
        Else
            oCellPictures(1) = value
        End If
        sColumnText(2) = conf

        m_FieldChooser.RenderFields(oXDocInfo, sColumnText, oCellPictures)
    End Sub

    ''' <summary>
    ''' Works out the class text, icon and confidence in one of three ways. With no project or no
    ''' document info, blanks are used. When the document is not loaded, the values cached earlier
    ''' are read. When the document is loaded, the values come from its classification result and
    ''' extraction class and are written back to the cache. That is how unloaded rows can still show
    ''' them.
    ''' </summary>
    Private Sub GetClassInfo(ByVal oXDocInfo As CscXDocInfo, ByRef Text As String, ByRef Icon As Object, ByRef Confidence As String)
        If m_oProject Is Nothing OrElse oXDocInfo Is Nothing Then
            Text = " "
            Confidence = " "
            Icon = Me.Doc_NotClassified_Icon
        ElseIf (Not oXDocInfo.IsDocumentLoaded) OrElse (oXDocInfo.XDocument Is Nothing) Then
            ' These cache keys are written by the loaded-document branch below.
            Text = oXDocInfo.GetCacheValue("@Classname")
            Confidence = oXDocInfo.GetCacheValue("@Confidence")
            ' A single space is used in place of empty text. The icon shows as classified only
            ' when a cached class name exists.
            If String.IsNullOrEmpty(Text.Trim()) Then
                Text = " "
                Icon = Me.Doc_NotClassified_Icon
            Else
                Icon = Me.Doc_Classfied_Icon
            End If
            If String.IsNullOrEmpty(Confidence) Then Confidence = " "
        Else
            Dim classId As Integer
            Dim dConfidence As Double = 0
            Dim sClassification As String = ""
            Dim oResult As CscResult = oXDocInfo.XDocument.ClassificationResult
            If oResult IsNot Nothing Then
                ' The class name comes from the first final class id. The confidence is read only
                ' when that id names a known class.
                classId = oResult.FinalClassId(0)
                Dim classif As CscClass = m_oProject.ClassByID(classId)
                If classif IsNot Nothing Then sClassification = m_oProject.ClassByID(classId).Name
                If Len(sClassification) > 0 Then
                    ' Uses the confidence of the first final class when there is at least one.
                    ' Otherwise it falls back to the best confidence at position 0.
                    If oResult.FinalClassCount > 0 Then
                        dConfidence = oResult.Confidence(oResult.FinalClassId(0))
                    Else
                        dConfidence = oResult.BestConfidence(0)
                    End If
                End If
                Icon = Me.Doc_Classfied_Icon
            Else
                Icon = Me.Doc_NotClassified_Icon
                ' -1 marks "no classification result", and that turns into a blank confidence
                ' below.
                dConfidence = -1
            End If

            Dim sExtraction As String = oXDocInfo.XDocument.ExtractionClass
            ' A non-empty extraction class counts as classified even without a classification
            ' result. The -1 marker is raised to 0, so the column then shows "0.0%" rather than a
            ' blank.
            If Len(sExtraction) > 0 Then
                Icon = Me.Doc_Classfied_Icon
                If dConfidence < 0 Then
                    dConfidence = 0
                End If
            End If
            ' The text shown is the extraction class, not the class found by classification; the
            ' classification name only decides whether a confidence is read.
            Text = sExtraction
            If dConfidence > -1 Then
                ' For example, a confidence of 0.873 is shown as "87.3%". A result whose class has
                ' no name keeps 0 and shows "0.0%".
                Confidence = dConfidence.ToString("0.0%")
            Else
                Confidence = " "
            End If
            oXDocInfo.SetCacheValue("@Classname", Text)
            oXDocInfo.SetCacheValue("@Confidence", Confidence)
        End If
    End Sub

    ''' <summary>Enables/disables specified tools, depending on which nodes in BV are selected and 
    '''          depending on whether the Batch tab is active or not</summary>
    ''' <param name="bIsPage">Flag declaring, whether the event was called by Page_context menu, 
    '''        what allows the specified tool enabled</param>
    Private Sub BVEnableTools(ByVal bIsPage As Boolean)
        ' Every tool state is recomputed from the current batch-view selection each time, so
        ' nothing carries over from the last popup.
        Dim bEnabled As Boolean
        utmFileLists.Tools("CMenuBatchEditing").SharedProps.Enabled = (m_ViewMode = eViewMode.Batch)
        ' Creating folders is only offered in batch mode for a project that has foldering enabled.
        utmFileLists.Tools("BVCreateFolder").SharedProps.Visible = (Not m_oProject Is Nothing) AndAlso m_oProject.FolderingEnabled And (m_ViewMode = eViewMode.Batch)

        Dim bVis As Boolean
        '1. Add
        bVis = BatchView.CanAddDocument And (BatchView.IsFolderSelected Or BatchView.IsBatchSelected)
        utmFileLists.Tools("BVAddDoc").SharedProps.Enabled = bVis
        utmFileLists.Tools("BVAddDoc").SharedProps.Visible = bVis
        bVis = BatchView.CanAddDocument And BatchView.IsDocumentSelected
        utmFileLists.Tools("BVAddDocBefore").SharedProps.Enabled = bVis
        utmFileLists.Tools("BVAddDocBefore").SharedProps.Visible = bVis

        bVis = BatchView.CanAddPage And BatchView.IsDocumentSelected
        utmFileLists.Tools("BVAddPage").SharedProps.Enabled = bVis
        utmFileLists.Tools("BVAddPage").SharedProps.Visible = bVis

        bVis = BatchView.CanAddPage And BatchView.IsPageSelected
        utmFileLists.Tools("BVAddPageBefore").SharedProps.Enabled = bVis

        '2. RotateLeft & RotateRight
        utmFileLists.Tools("BVRotateLeft").SharedProps.Enabled = BatchView.IsMultiplePageSelected
        utmFileLists.Tools("BVRotateRight").SharedProps.Enabled = BatchView.IsMultiplePageSelected

        '3. Create
        utmFileLists.Tools("BVCreateDoc").SharedProps.Enabled = BatchView.CanCreateDocument
        utmFileLists.Tools("BVCreateFolder").SharedProps.Enabled = BatchView.CanCreateFolder

        '4. Clear information
        utmFileLists.Tools("BVClearInfo").SharedProps.Enabled = Not bIsPage

        bEnabled = False
        ' bEnabled controls the recursive versions of OCR, classify, extract and process. It is
        ' True only in batch mode when the batch is multi-selected or at least one folder is
        ' selected. For example, two folders selected in batch mode show and enable all four
        ' recursive tools.
        bEnabled = (BatchView.IsBatchMultiSelected Or (BatchView.GetSelectedFolderCount() > 0)) And (m_ViewMode = eViewMode.Batch)

        '5. PerformOCR...
        utmFileLists.Tools(TOOLNAME_PerformOCRWith).SharedProps.Visible = Not bIsPage
        utmFileLists.Tools(TOOLNAME_PerformOCRRecWith).SharedProps.Visible = bEnabled
        utmFileLists.Tools(TOOLNAME_PerformOCRRecWith).SharedProps.Enabled = bEnabled

        '6. Classification...
        utmFileLists.Tools("BVClassify").SharedProps.Visible = Not bIsPage
        utmFileLists.Tools("BVClassifyRec").SharedProps.Visible = bEnabled
        utmFileLists.Tools("BVClassifyRec").SharedProps.Enabled = bEnabled

        '7. Extraction...
        utmFileLists.Tools("BVExtract").SharedProps.Visible = Not bIsPage
        utmFileLists.Tools("BVExtractRec").SharedProps.Visible = bEnabled
        utmFileLists.Tools("BVExtractRec").SharedProps.Enabled = bEnabled

        '8. Process Selection
        utmFileLists.Tools("BVProcess").SharedProps.Visible = Not bIsPage
        utmFileLists.Tools("BVProcessRec").SharedProps.Visible = bEnabled
        utmFileLists.Tools("BVProcessRec").SharedProps.Enabled = bEnabled

        '7. Cut
        utmFileLists.Tools("BVCut").SharedProps.Visible = (m_ViewMode = eViewMode.Batch)
        ' Cut can be enabled only when it is visible, which means batch mode, and the batch view
        ' allows cutting.
        utmFileLists.Tools("BVCut").SharedProps.Enabled = utmFileLists.Tools("BVCut").SharedProps.Visible And BatchView.CanCut

        '8. Delete
        utmFileLists.Tools("BVDelete").SharedProps.Visible = (m_ViewMode = eViewMode.Batch)
        utmFileLists.Tools("BVDelete").SharedProps.Enabled = (m_ViewMode = eViewMode.Batch) And BatchView.CanDelete

        '9. Paste
        utmFileLists.Tools("BVPaste").SharedProps.Visible = (m_ViewMode = eViewMode.Batch)
        utmFileLists.Tools("BVPaste").SharedProps.Enabled = BatchView.CanPaste

        '10. Split
        utmFileLists.Tools("BVSplit").SharedProps.Enabled = BatchView.CanSplitDocument Or BatchView.CanSplitFolder

        '11. Merge
        utmFileLists.Tools("BVMerge").SharedProps.Enabled = BatchView.CanMergeDocument Or BatchView.CanMergeFolder

        '12. Copy
        utmFileLists.Tools("BVCopy").SharedProps.Enabled = BatchView.CanCopy

        '13. Normalize
        utmFileLists.Tools("BVNormalize").SharedProps.Enabled = BatchView.GetSelectedDocumentCount() > 0

        utmFileLists.Tools("OpenContainingFolder").SharedProps.Enabled = BatchView.AreDocumentsSelected Or BatchView.ArePagesSelected Or BatchView.IsBatchSelected
        ' The browser tool needs exactly one selected item, and it must be a document or a page.
        utmFileLists.Tools("OpenWithXDocBrowser").SharedProps.Enabled = (BatchView.IsDocumentSelected Or BatchView.IsPageSelected) And BatchView.GetSelectionCount() = 1

    End Sub

    Private Sub BatchView_ShowContextMenuXBatch() Handles BatchView.ShowContextMenuXBatch
        Me.InternalShowBatchContextMenu()
    End Sub
    Private Sub BatchView_ShowContextMenuXBatchWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView.ShowContextMenuXBatchWithPos
        Me.InternalShowBatchContextMenu(x, y)
    End Sub

    ''' <summary>
    ''' Both batch context-menu handlers come through here. The OCR menus are filled and the tools
    ''' are set up for a non-page menu before the popup opens. When x and y are both -1, no position
    ''' is passed; otherwise the batch-view client point is converted to screen coordinates.
    ''' </summary>
    Private Sub InternalShowBatchContextMenu(Optional ByVal x As Integer = -1, Optional ByVal y As Integer = -1)
        Me.FillOcrMenus()
        BVEnableTools(False)
        If x = -1 And y = -1 Then
            utmFileLists.ShowPopup("CMenuBatch")
        Else
            utmFileLists.ShowPopup("CMenuBatch", Me.BatchView.PointToScreen(New Point(x, y)))
        End If
    End Sub

    Private Sub BatchView_ShowContextMenuXFolder() Handles BatchView.ShowContextMenuXFolder
        Me.InternalShowFolderContextMenu()
    End Sub

    ''' <summary>
    ''' The folder context menu follows the same pattern as the batch one: the positioned event
    ''' passes its batch-view coordinates and the other uses the defaults.
    ''' </summary>
    Private Sub BatchView_ShowContextMenuXFolderWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView.ShowContextMenuXFolderWithPos
        Me.InternalShowFolderContextMenu(x, y)
    End Sub

#End Region

End Class
