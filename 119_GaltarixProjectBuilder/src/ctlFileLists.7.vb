' Drives the extraction-training and selection tree grids of a file-list user control. It
' localizes the toolbar and menu captions, reacts to caret moves, clicks, double-clicks and drag
' starts, and raises DocNodeCaretChanged or DisplayDocNode so the host can show the chosen
' document. Each row's ItemData in Tree_Extraction is an index into
' m_ExtractionTrainingFDS.RootDoc.Subnodes. In Tree_Selection it is an index into m_SelNodeList or
' m_SelNodesClustered, picked by m_SelListMode. Dragging from the extraction grid takes two steps:
' OLEStartDrag announces the file-list format without data, and OLESetData later fills in the file
' paths when the drop target asks for them.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.AxStat
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.PDFDocument

Partial Friend Class ctlFileLists
	Inherits System.Windows.Forms.UserControl
	
	''' <summary>
	''' File-list clipboard format number used for drag and drop; the handlers below declare local
	''' constants with the same name and value, which shadow this one inside them.
	''' </summary>
	Private Const vbCFFiles As Integer = 15
	
	'For context menu of selection list
	
	'----------------------------------------------------------------
	'For context menu of extraction training data
	
	'Local Variables
	'Prevents CaretChange from firing before UI update with Disable, Enable functions
	
	' Picture on the column header.

	Private Sub LocalizeControls()
		' Each tool is looked up by its key in utmFileLists and gets its caption from the resource
		' manager, so every key here must match a tool defined on the toolbar manager.
		With utmFileLists
			.Tools.Item("DeleteDocuments").SharedProps.Caption = m_oResMgr.GetString("UTM_DeleteDocument")
			.Tools.Item("DeleteAllDocuments").SharedProps.Caption = m_oResMgr.GetString("UTM_DeleteAllDocuments")
			.Tools.Item("AddDocuments").SharedProps.Caption = m_oResMgr.GetString("UTM_AddDocuments")
			.Tools.Item("AddToTrainingSet").SharedProps.Caption = m_oResMgr.GetString("UTM_AddToTrainingSet")
			.Tools.Item("OpenContainingFolder").SharedProps.Caption = m_oResMgr.GetString("OpenContainingFolder")
			.Tools.Item("OpenWithXDocBrowser").SharedProps.Caption = m_oResMgr.GetString("OpenWithXDocBrowser")
			.Tools.Item("Train for Extraction").SharedProps.Caption = m_oResMgr.GetString("UTM_TrainForExtraction")
			.Tools.Item("OpenTestFolder").SharedProps.Caption = m_oResMgr.GetString("UTM_OpenTestFolder")
			.Tools.Item("RecentTestFolder").SharedProps.Caption = m_oResMgr.GetString("UTM_RecentTestFolders")
			.Tools.Item("OpenFile").SharedProps.Caption = m_oResMgr.GetString("UTM_ShowDocument")
			.Tools.Item("Select All").SharedProps.Caption = m_oResMgr.GetString("UTM_SelectAll")
			.Tools.Item("NewTrainingFolder").SharedProps.Caption = m_oResMgr.GetString("UTM_NewTrainingFolder")
			.Tools.Item("SetAsDefault").SharedProps.Caption = m_oResMgr.GetString("UTM_SetAsDefault")
			.Tools.Item("RenameFolder").SharedProps.Caption = m_oResMgr.GetString("UTM_RenameFolder")
			.Tools.Item("DeleteTrainingFolder").SharedProps.Caption = m_oResMgr.GetString("UTM_DeleteTrainingFolder")
			.Tools.Item("MoveDocument").SharedProps.Caption = m_oResMgr.GetString("UTM_MoveDocument")
			.Tools.Item("ExcludeFolderFromTraining").SharedProps.Caption = m_oResMgr.GetString("UTM_ExcludeFolderFromTraining")
			.Tools.Item("FilterOption").SharedProps.Caption = m_oResMgr.GetString("UTM_FilterOption")
			.Tools.Item("CreateTable").SharedProps.Caption = m_oResMgr.GetString("UTM_CreateTable")
			.Tools.Item("Refresh").SharedProps.Caption = m_oResMgr.GetString("UTM_Refresh")
			.Tools.Item("ChangeStateToCompleted").SharedProps.Caption = m_oResMgr.GetString("UTM_ChangeStateToCompleted")
			.Tools.Item("Display Generic New Samples").SharedProps.Caption = m_oResMgr.GetString("UTM_DisplayGenericSamples")
			.Tools.Item("Display Specific New Samples").SharedProps.Caption = m_oResMgr.GetString("UTM_DisplaySpecificSamples")
			.Tools.Item("Import Documents from Specific Online Learning...").SharedProps.Caption = m_oResMgr.GetString("UTM_ImportSpecificSamples")
			.Tools.Item("ResolveConflicts").SharedProps.Caption = m_oResMgr.GetString("UTM_ResolveConflicts")
			.Tools.Item("Close New Samples").SharedProps.Caption = m_oResMgr.GetString("UTM_CloseNewSamples")
			.Tools.Item("cmbViews").SharedProps.Caption = m_oResMgr.GetString("UTM_Views")
			.Tools.Item("cmbFolders").SharedProps.Caption = m_oResMgr.GetString("UTM_Folders")
			' These four captions get "..." appended to the localized text, so a resource string
			' "Add" is shown as "Add...".
			.Tools.Item("BVAddDoc").SharedProps.Caption = m_oResMgr.GetString("UTM_BVAddDoc") + "..."
			.Tools.Item("BVAddDocBefore").SharedProps.Caption = m_oResMgr.GetString("UTM_BVAddDocBefore") + "..."
			.Tools.Item("BVAddPage").SharedProps.Caption = m_oResMgr.GetString("UTM_BVAddPage") + "..."
			.Tools.Item("BVAddPageBefore").SharedProps.Caption = m_oResMgr.GetString("UTM_BVAddPageBefore") + "..."
			.Tools.Item("BVRotateLeft").SharedProps.Caption = m_oResMgr.GetString("UTM_BVRotateLeft")
			.Tools.Item("BVRotateRight").SharedProps.Caption = m_oResMgr.GetString("UTM_BVRotateRight")
			.Tools.Item("BVCreateDoc").SharedProps.Caption = m_oResMgr.GetString("UTM_BVCreateDoc")
			.Tools.Item("BVCreateFolder").SharedProps.Caption = m_oResMgr.GetString("UTM_BVCreateFolder")
			.Tools.Item("BVCut").SharedProps.Caption = m_oResMgr.GetString("UTM_BVCut")
			.Tools.Item("BVDelete").SharedProps.Caption = m_oResMgr.GetString("UTM_BVDelete")
			.Tools.Item("BVPaste").SharedProps.Caption = m_oResMgr.GetString("UTM_BVPaste")
			.Tools.Item("BVSplit").SharedProps.Caption = m_oResMgr.GetString("UTM_BVSplit")
			.Tools.Item("BVMerge").SharedProps.Caption = m_oResMgr.GetString("UTM_BVMerge")
			.Tools.Item("BVCopy").SharedProps.Caption = m_oResMgr.GetString("UTM_BVCopy")
			.Tools.Item("BVNormalize").SharedProps.Caption = m_oResMgr.GetString("UTM_BVNormalize")
			.Tools.Item("BVRenameFolder").SharedProps.Caption = m_oResMgr.GetString("UTM_BVRenameFolder")
			.Tools.Item("BVSaveSelectedItems").SharedProps.Caption = m_oResMgr.GetString("UTM_BVSaveSelectedItems")
			.Tools.Item("BVSaveAll").SharedProps.Caption = m_oResMgr.GetString("UTM_BVSaveAll")
			.Tools.Item("BVShowPage").SharedProps.Caption = m_oResMgr.GetString("UTM_BVShowPage")
			.Tools.Item("BVClearInfo").SharedProps.Caption = m_oResMgr.GetString("UTM_BVClearInfo")
			.Tools.Item("BVClearInfoRec").SharedProps.Caption = m_oResMgr.GetString("UTM_BVClearInfoRec")
			.Tools.Item("BVClearInfoFolder").SharedProps.Caption = m_oResMgr.GetString("UTM_BVClearInfoFolder")
			.Tools.Item("BVShowPages").SharedProps.Caption = m_oResMgr.GetString("UTM_BVShowPages")
			.Tools.Item("CMenuBatchEditing").SharedProps.Caption = m_oResMgr.GetString("UTM_BVBatchEditing")
			' These two tools are keyed by the TOOLNAME_ constants instead of string literals, so
			' their keys must stay in step with those constants.
			.Tools.Item(TOOLNAME_PERFORMOCRWITH).SharedProps.Caption = m_oResMgr.GetString("UTM_PerformOcrWith")
			.Tools.Item("BVClassify").SharedProps.Caption = m_oResMgr.GetString("UTM_BVClassify")
			.Tools.Item("BVExtract").SharedProps.Caption = m_oResMgr.GetString("UTM_BVExtract")
			.Tools.Item("BVProcess").SharedProps.Caption = m_oResMgr.GetString("UTM_BVProcess")
			.Tools.Item(TOOLNAME_PERFORMOCRRECWITH).SharedProps.Caption = m_oResMgr.GetString("UTM_PerformOcrRecWith")
			.Tools.Item("BVClassifyRec").SharedProps.Caption = m_oResMgr.GetString("UTM_BVClassifyRec")
			.Tools.Item("BVExtractRec").SharedProps.Caption = m_oResMgr.GetString("UTM_BVExtractRec")
			.Tools.Item("BVProcessRec").SharedProps.Caption = m_oResMgr.GetString("UTM_BVProcessRec")
			.Tools.Item("PerformAutoFoldering").SharedProps.Caption = m_oResMgr.GetString("UTM_PerformAutoFoldering")
			.Tools.Item("ProcessBatch").SharedProps.Caption = m_oResMgr.GetString("UTM_ProcessBatch")
			.Tools.Item("BVExtractFoldersRecursive").SharedProps.Caption = m_oResMgr.GetString("UTM_BVExtractFoldersRecursive")
			.Tools.Item("BVExtractFolder").SharedProps.Caption = m_oResMgr.GetString("UTM_BVExtractFolder")
			.Tools.Item("ViewMode.Document").SharedProps.Caption = m_oResMgr.GetString("UTM_ViewMode.Document")
			.Tools.Item("ViewMode.Batch").SharedProps.Caption = m_oResMgr.GetString("UTM_ViewMode.Batch")
			.Tools.Item("FieldChooser").SharedProps.Caption = m_oResMgr.GetString("UTM_FieldChooser")
			' This caption comes from the main form's resource class instead of m_oResMgr.
			.Tools.Item("Configure").SharedProps.Caption = FrmMainResources.frmMain_lng.TOOL_Configure
		End With
		' Accelerator keys are defined after all captions have been assigned, reading the language
		' settings under the given registry path.
		Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmFileLists, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
	End Sub
	
	''' <summary>
	''' Scans the project's classes by index and stops at the first one whose ClassID equals
	''' classId; a project with zero classes gives False without entering the loop.
	''' </summary>
	Private Function ClassExistById(ByVal classId As Integer) As Boolean
		Dim i As Integer
		
		For i = 0 To m_oProject.ClassCount - 1
			If m_oProject.ClassByIndex(i).ClassID.Equals(classId) Then
				Return True
			End If
		Next 
		
		Return False
	End Function
	
	Private Sub Tree_Extraction_CaretChange(ByVal eventSender As Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_Extraction.CaretChange
		' While m_bSkipCaretChange is set, caret moves are ignored and no document is displayed.
		If m_bSkipCaretChange Then Return
		Tree_Extraction_Show(eventArgs.index)
	End Sub
	
	Private Sub Tree_Extraction_ToolTipCell(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ToolTipCellEvent) Handles Tree_Extraction.ToolTipCell
		Dim ItemData As Integer
		' Column 4 holds links and column 5 holds regions, and both pack several entries separated
		' by three spaces. Replacing the separator with a line break shows one entry per tooltip
		' line, so "A   B" becomes "A" and "B" on two lines. Tooltips for other columns are left
		' unchanged.
		If e.column = 4 Then
			' Links
			ItemData = Tree_Extraction.get_ItemData(e.itemIndex)
			' A separate tooltip stored for the row's ItemData takes priority over the visible
			' cell text of the links column.
			If m_SeparateTooltips.ContainsKey(ItemData) Then
				e.text = Replace(m_SeparateTooltips.Item(ItemData), "   ", vbNewLine)
			Else
				e.text = Replace(Tree_Extraction.get_CellText(e.itemIndex, e.column), "   ", vbNewLine)
			End If
		ElseIf e.column = 5 Then 
			' Regions
			e.text = Replace(Tree_Extraction.get_CellText(e.itemIndex, e.column), "   ", vbNewLine)
		End If
	End Sub
	
	''' <summary>
	''' Shows the extraction-grid row at Index under a wait cursor. A negative Index (no row) raises
	''' no event but still clears the drop highlight.
	''' </summary>
	Private Sub Tree_Extraction_Show(ByVal Index As Integer)
		Dim Nodeindex As Integer
		
		Try
			Me.Cursor = Cursors.WaitCursor
			If Index >= 0 Then
				' Now the tree grid item data contains the index of
				' the document in the training document set from there
				' we have also the main document file name
				
				' Use callback to the main form to display
				' the selected document
				Nodeindex = Tree_Extraction.get_ItemData(Index)
				' ItemData maps the grid row to a subnode of the training root document. The event
				' reports the grid's own ListIndex and ListCount rather than the Index argument.
				RaiseEvent DocNodeCaretChanged(Tree_Extraction.ListIndex, Tree_Extraction.ListCount, m_ExtractionTrainingFDS.RootDoc.Subnodes.ItemByIndex(Nodeindex), False)
				' Conflict resolution becomes available only once a training document has been
				' shown.
				utmFileLists.Tools.Item("ResolveConflicts").SharedProps.Enabled = True
				
			End If
			Tree_Extraction.DropHighlight = -1
		Catch ex As Exception
			Me.Cursor = Cursors.Default
			Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
		End Try
		Me.Cursor = Cursors.Default
	End Sub
	
	''' <summary>
	''' A left click on a column header (index -1) sorts the grid by that column. A right click on
	''' an item or column label opens the extraction-training context menu.
	''' </summary>
	Private Sub Tree_Extraction_ItemClick(ByVal eventSender As Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Extraction.ItemClick
		
		Const vbLeft As Integer = 1
		Const vbRight As Integer = 2
		
		Dim sortType As Galtarix.Memphis.TreeGrid.SortTypeConstants
		Dim image As System.Drawing.Image
		
		If (eventArgs.button = vbLeft) And (eventArgs.index = -1) Then
			' Clears the arrow from the previously sorted column so only the newly sorted column
			' shows one.
			Tree_Extraction.set_ColumnPicture(m_SortColumnIndex, Nothing)
			
			' m_ColSortTypeMap remembers a direction for each column ever clicked. For example,
			' clicking column 2 for the first time sorts ascending, clicking it again switches to
			' descending, and clicking a new column 3 sorts ascending. Returning to column 2 then
			' reuses its stored descending order without toggling.
			If Not m_ColSortTypeMap.ContainsKey(eventArgs.colNum) Then
				m_ColSortTypeMap.Add(eventArgs.colNum, Galtarix.Memphis.TreeGrid.SortTypeConstants.MpsSortAscending)
				image = m_SortUpImage
			Else
				If eventArgs.colNum = m_SortColumnIndex Then
					' Changing the order.
					If m_ColSortTypeMap.Item(eventArgs.colNum) = Galtarix.Memphis.TreeGrid.SortTypeConstants.MpsSortAscending Then
						m_ColSortTypeMap.Item(eventArgs.colNum) = Galtarix.Memphis.TreeGrid.SortTypeConstants.MpsSortDescending
						image = m_SortDownImage
					Else
						m_ColSortTypeMap.Item(eventArgs.colNum) = Galtarix.Memphis.TreeGrid.SortTypeConstants.MpsSortAscending
						image = m_SortUpImage
					End If
				Else
					' Setting the same order as for the previous column
					' when switching the column.
					If m_ColSortTypeMap.Item(eventArgs.colNum) = Galtarix.Memphis.TreeGrid.SortTypeConstants.MpsSortAscending Then
						image = m_SortUpImage
					Else
						image = m_SortDownImage
					End If
				End If
			End If
			
			' The direction is read back from the map so all three branches above feed a single
			' sort call.
			sortType = m_ColSortTypeMap.Item(eventArgs.colNum)
			Tree_Extraction.SortDependents(-1, eventArgs.colNum, sortType)
			Tree_Extraction.set_ColumnPicture(eventArgs.colNum, image)
			Tree_Extraction.set_ColumnPictureAlign(eventArgs.colNum, Galtarix.Memphis.TreeGrid.AlignConstants.MpsPicLeft)
			' Remembering the column is what lets the next header click detect a repeated click
			' and toggle the direction.
			m_SortColumnIndex = eventArgs.colNum
		ElseIf (eventArgs.button = vbRight) And ((eventArgs.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.MpsItemLabel) Or (eventArgs.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.MpsColumnLabel)) Then 
			
			' Show Context Menu
			utmFileLists.ShowPopup("CMenuExtrTraining")
		End If
	End Sub
	
	''' <summary>
	''' Clicking the already-caret row raises no CaretChange, so the row is redisplayed here. This
	''' path does not check m_bSkipCaretChange.
	''' </summary>
	Private Sub Tree_Extraction_ItemClickAgain(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles Tree_Extraction.ItemClickAgain
		Tree_Extraction_Show(e.index)
	End Sub
	
	Private Sub Tree_Extraction_ItemDblClick(ByVal eventSender As Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles Tree_Extraction.ItemDblClick
		Dim ex As Exception
		
		Try
			' Only a left double-click on a real row opens the training document for editing;
			' header double-clicks (index -1) are ignored.
			If eventArgs.button = 1 And eventArgs.index >= 0 Then
				OnEditTrainingDocument(eventArgs.index)
			End If
		Catch ex
			Me.Cursor = Cursors.Default
			Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
		End Try
		
	End Sub
	
	''' <summary>
	''' Called when a drop target requests the data announced in OLEStartDrag. For the file-list
	''' format, the list is cleared and the path of each selected row's document node is added, so
	''' three selected rows give up to three paths.
	''' </summary>
	Private Sub Tree_Extraction_OLESetData(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLESetDataEvent) Handles Tree_Extraction.OLESetData
		Const vbCFFiles As Integer = 15
		
		Dim Format As Short = e.format
		Dim pData As Galtarix.Memphis.TreeGrid.IMpsTGDataObject = e.pData
		Dim nodeindex As Integer
		Dim currentNode As CscDocNode
		Dim FullDocName As String
		Dim ex As Exception
		
		Dim i As Integer
		Dim selIndex As Integer
		Dim selNum As Integer
		
		Try
			If Format = vbCFFiles Then
				pData.Files.Clear()
				selNum = Tree_Extraction.SelCount
				For i = 0 To selNum - 1
					selIndex = Tree_Extraction.get_ListSelection(i)
					' A selection slot that returns -1 is skipped, so it adds no path.
					If selIndex <> -1 Then
						nodeindex = Tree_Extraction.get_ItemData(selIndex)
						currentNode = m_ExtractionTrainingFDS.RootDoc.Subnodes.ItemByIndex(nodeindex)
						
						FullDocName = GetPathFromDocNode(currentNode)
						
						'Add to DataObject
						pData.Files.Add(FullDocName)
					End If
				Next
			End If
			
		Catch ex
			Me.Cursor = Cursors.Default
			Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
		End Try
		
	End Sub
	
	''' <summary>
	''' The file-list format is offered with no data, so paths are built only when OLESetData is
	''' requested. Only the copy effect is allowed, so a drop cannot move the source files.
	''' </summary>
	Private Sub Tree_Extraction_OLEStartDrag(ByVal eventSender As Object, ByVal eventArgs As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEStartDragEvent) Handles Tree_Extraction.OLEStartDrag
		Const vbCFFiles As Integer = 15
		Dim pData As Galtarix.Memphis.TreeGrid.IMpsTGDataObject = eventArgs.pData
		
		pData.SetData(, vbCFFiles)
		eventArgs.allowedEffects = Galtarix.Memphis.TreeGrid.DropEffectConstants.MpsEffectCopy
		
	End Sub
	
	''' <summary>
	''' Same as the extraction grid: clicking the caret row again redisplays it, because no
	''' CaretChange is raised.
	''' </summary>
	Private Sub Tree_Selection_ItemClickAgain(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles Tree_Selection.ItemClickAgain
		Tree_Selection_Show(e.index)
	End Sub
	
	''' <summary>
	''' Unlike the extraction grid, there is no skip flag here; every caret change displays the row.
	''' </summary>
	Private Sub Tree_Selection_CaretChange(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles Tree_Selection.CaretChange
		Tree_Selection_Show(e.index)
	End Sub
	
	''' <summary>
	''' The row's ItemData indexes a different node list depending on m_SelListMode. Benchmark mode
	''' uses m_SelNodeList, image clustering uses m_SelNodesClustered, and any other mode raises
	''' nothing. The position reported is the Index argument itself.
	''' </summary>
	Private Sub Tree_Selection_Show(ByVal Index As Integer)
		Dim nodeindex As Integer
		
		If Index >= 0 Then
			' Fill in the edit fields with the informatin
			nodeindex = Tree_Selection.get_ItemData(Index)
			
			Select Case m_SelListMode
				Case eSelectionSource.SelectionSourceBenchmark
					RaiseEvent DocNodeCaretChanged(Index, Tree_Selection.ListCount, m_SelNodeList(nodeindex), False)
					Exit Select
				Case eSelectionSource.SelectionSourceImgClustering
					RaiseEvent DocNodeCaretChanged(Index, Tree_Selection.ListCount, m_SelNodesClustered.Item(nodeindex), False)
			End Select
			' Now the tree grid item data contains the index of
			' the document in the training document set from there
			' we have also the main document file name
		End If
		' The drop highlight is cleared even when Index is negative.
		Tree_Selection.DropHighlight = -1
	End Sub
	
	Private Sub Tree_Selection_ItemClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Selection.ItemClick
		
		Const vbLeft As Integer = 1
		Const vbRight As Integer = 2
		
		If (e.button = vbLeft) And (e.index = -1) Then
			' Header clicks always sort ascending here, with no toggling or header arrow, unlike
			' the extraction grid.
			Tree_Selection.SortDependents(-1, e.colNum, Galtarix.Memphis.TreeGrid.SortTypeConstants.MpsSortAscending)
		ElseIf (e.button = vbRight) And ((e.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.MpsItemLabel) Or (e.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.MpsColumnLabel)) Then 
			utmFileLists.ShowPopup("CMenuSelection")
		End If
	End Sub
	
	''' <summary>
	''' A left double-click on a row asks the host to display its node, using the same
	''' mode-dependent lookup as Tree_Selection_Show but with True as the second argument. It then
	''' toggles the row between expanded and collapsed.
	''' </summary>
	Private Sub Tree_Selection_ItemDblClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles Tree_Selection.ItemDblClick
		Const vbLeft As Integer = 1
		
		Dim ItemData As Integer
		Dim ex As Exception
		
		Try
			If e.button = vbLeft And e.index >= 0 Then
				ItemData = Tree_Selection.get_ItemData(e.index)
				Select Case m_SelListMode
					Case eSelectionSource.SelectionSourceBenchmark
						RaiseEvent DisplayDocNode(m_SelNodeList(ItemData), True)
						Exit Select
					Case eSelectionSource.SelectionSourceImgClustering
						RaiseEvent DisplayDocNode(m_SelNodesClustered(ItemData), True)
				End Select
				' Each double-click flips the expansion state, so two double-clicks return the row
				' to how it started.
				If Tree_Selection.get_ItemExpand(e.index) Then
					' Collapse the item
					Tree_Selection.Collapse(e.index, True)
				Else
					' Expand the item
					Tree_Selection.Expand(e.index, True, False)
				End If
			End If
		Catch ex
			Me.Cursor = Cursors.Default
			Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
		End Try
	End Sub
	
	''' <summary>
	''' Offers the same file-list format as the extraction grid without data, and allows only
	''' copying.
	''' </summary>
	Private Sub Tree_Selection_OLEStartDrag(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEStartDragEvent) Handles Tree_Selection.OLEStartDrag
		Const vbCFFiles As Integer = 15
		
		Dim pData As Galtarix.Memphis.TreeGrid.IMpsTGDataObject = e.pData
		
		pData.SetData(, vbCFFiles)
		e.allowedEffects = Galtarix.Memphis.TreeGrid.DropEffectConstants.MpsEffectCopy
	End Sub
	
End Class
