' The FileListSource property switches the control between five document lists: the test-folder
' batch view, the classification training set, the selection, the extraction training set and the
' new samples. When the value changes, it brings that list's grid to the front, sets the header,
' loads some lists on first use, shows or hides toolbar tools for the mode, and raises
' DocNodeCaretChanged with the list's current document. DocViewerSourceChanged is raised after all
' of that. EnableTools runs after the set even when the value is unchanged. The only exception is
' the early exits in the selection case.
Option Strict Off
Option Explicit On

Imports Galtarix.ProjectBuilder.modMain
Imports Galtarix.ProjectBuilder.modHelpers
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.AxStat
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix

Partial Friend Class ctlFileLists
    Inherits System.Windows.Forms.UserControl

#Region "Properties"

    ''' <summary>
    ''' Selects which document list the control shows. The getter returns the stored source. The
    ''' setter reconfigures the grids, the toolbar and the listeners, and only does so when the
    ''' value actually changes.
    ''' </summary>
    Public Property FileListSource() As DocViewerSource
        Get
            Return m_CurrentFileList
        End Get
        Set(ByVal Value As DocViewerSource)
            ' Setting the current value again skips the whole switch. Only EnableTools at the end
            ' still runs.
            If Value <> m_CurrentFileList Then
                ' The invoice flag is refreshed from m_IOEM on every switch, before the tool
                ' visibility below reads it. If m_IOEM is Nothing, the flag keeps whatever value
                ' it had before.
                If Not m_IOEM Is Nothing Then
                    m_bAllowInvoiceFeatures = m_IOEM.SupportInvoiceEdition
                End If
                ' The new source is stored before the cases run. The getter therefore already
                ' returns it while the helpers run and the events below are raised.
                m_CurrentFileList = Value

                ' A value with no matching case still gets stored and still raises
                ' DocViewerSourceChanged, but leaves the grids and tools as they were.
                Select Case Value
                    Case DocViewerSource.DocViewerFromXFolder
                        BatchView.BringToFront()
                        SetHeaderTextFromTestFolder()
                        ' Each case below sets the visibility of the same 31 tools explicitly. The
                        ' toolbar state therefore never carries over from the previous source. A
                        ' new tool must be added to every case.
                        With utmFileLists
                            .Tools.Item("OpenFile").SharedProps.Visible = True
                            .Tools.Item("Select All").SharedProps.Visible = True
                            .Tools.Item(TOOLNAME_PERFORMOCRWITH).SharedProps.Visible = True
                            .Tools.Item("cmbViews").SharedProps.Visible = False
                            .Tools.Item("DeleteDocuments").SharedProps.Visible = False
                            .Tools.Item("DeleteAllDocuments").SharedProps.Visible = False
                            .Tools.Item("AddDocuments").SharedProps.Visible = False
                            .Tools.Item("AddToTrainingSet").SharedProps.Visible = True
                            .Tools.Item("TestScriptRuntimeEvents").SharedProps.Visible = True
                            ' In both the test-folder and new-samples modes, training for
                            ' extraction is offered only when invoice features are allowed.
                            .Tools.Item("Train for Extraction").SharedProps.Visible = m_bAllowInvoiceFeatures
                            .Tools.Item("OpenTestFolder").SharedProps.Visible = True
                            .Tools.Item("RecentTestFolder").SharedProps.Visible = True
                            .Tools.Item("NewTrainingFolder").SharedProps.Visible = False
                            .Tools.Item("SetAsDefault").SharedProps.Visible = False
                            .Tools.Item("ExcludeFolderFromTraining").SharedProps.Visible = False
                            .Tools.Item("RenameFolder").SharedProps.Visible = False
                            .Tools.Item("DeleteTrainingFolder").SharedProps.Visible = False
                            .Tools.Item("MoveDocument").SharedProps.Visible = False
                            .Tools.Item("cmbFolders").SharedProps.Visible = False
                            .Tools.Item("FilterOption").SharedProps.Visible = False
                            .Tools.Item("CreateTable").SharedProps.Visible = False
                            .Tools.Item("Refresh").SharedProps.Visible = False
                            .Tools.Item("ChangeStateToCompleted").SharedProps.Visible = False
                            .Tools.Item("Display Generic New Samples").SharedProps.Visible = False
                            .Tools.Item("Display Specific New Samples").SharedProps.Visible = False
                            .Tools.Item("Close New Samples").SharedProps.Visible = False
                            .Tools.Item("Import Documents from Specific Online Learning...").SharedProps.Visible = False
                            .Tools.Item("ResolveConflicts").SharedProps.Visible = False
                            .Tools.Item("ViewMode.Document").SharedProps.Visible = True
                            .Tools.Item("ViewMode.Batch").SharedProps.Visible = True
                            .Tools.Item("FieldChooser").SharedProps.Visible = True
                        End With
                        ' Reports the batch view's current document. Its position is the global
                        ' index and the count is the root folder's total document count. Without a
                        ' current document, or if the conversion yields Nothing, no caret event is
                        ' raised in this mode.
                        If Not BatchView.XDocInfo Is Nothing Then
                            Dim docIndex As Integer
                            docIndex = BatchView.XDocInfo.GlobalIndex
                            ' The batch view holds its own document info, which must be converted
                            ' into a project document node before listeners can use it.
                            Dim docNode As CscDocNode = ConvertXDocInfo2DocNode(m_oProject, BatchView.XDocInfo)
                            If Not docNode Is Nothing Then
                                RaiseEvent DocNodeCaretChanged(docIndex, BatchView.XRootFolder.GetTotalDocumentCount, docNode, False)
                            End If
                        End If

                    Case DocViewerSource.DocViewerFromTrainset
                        Tree_Trainset.BringToFront()
                        ' A class ID of 0 is treated the same as having no class, so the header
                        ' shows the no-class text.
                        If (m_oClass Is Nothing) OrElse (m_oClass.ClassID = 0) Then
                            SetHeaderText(m_oResMgr.GetString("Training Set"), m_oResMgr.GetString("NoClassSelected"))
                        Else
                            SetHeaderText(m_oResMgr.GetString("Training Set"), m_oClass.Name)
                        End If
                        'if machine learning classes are not loaded then load
                        If Not m_bTrainsetLoaded And (Not m_oClass Is Nothing AndAlso m_oClass.ClassID <> 0) Then
                            DisplayLearnsetDocs(m_oClass.ClassID, 0)
                        End If
                        With utmFileLists
                            .Tools.Item("OpenFile").SharedProps.Visible = True
                            .Tools.Item("Select All").SharedProps.Visible = True
                            .Tools.Item(TOOLNAME_PERFORMOCRWITH).SharedProps.Visible = True
                            .Tools.Item("cmbViews").SharedProps.Visible = True
                            .Tools.Item("DeleteDocuments").SharedProps.Visible = True
                            .Tools.Item("DeleteAllDocuments").SharedProps.Visible = True
                            .Tools.Item("AddDocuments").SharedProps.Visible = True
                            .Tools.Item("MoveDocument").SharedProps.Visible = True
                            .Tools.Item("AddToTrainingSet").SharedProps.Visible = False
                            .Tools.Item("TestScriptRuntimeEvents").SharedProps.Visible = False
                            .Tools.Item("Train for Extraction").SharedProps.Visible = False
                            .Tools.Item("OpenTestFolder").SharedProps.Visible = False
                            .Tools.Item("RecentTestFolder").SharedProps.Visible = False
                            .Tools.Item("NewTrainingFolder").SharedProps.Visible = False
                            .Tools.Item("SetAsDefault").SharedProps.Visible = False
                            .Tools.Item("ExcludeFolderFromTraining").SharedProps.Visible = False
                            .Tools.Item("RenameFolder").SharedProps.Visible = False
                            .Tools.Item("DeleteTrainingFolder").SharedProps.Visible = False
                            .Tools.Item("cmbFolders").SharedProps.Visible = False
                            .Tools.Item("FilterOption").SharedProps.Visible = False
                            .Tools.Item("CreateTable").SharedProps.Visible = False
                            .Tools.Item("Refresh").SharedProps.Visible = False
                            .Tools.Item("ChangeStateToCompleted").SharedProps.Visible = False
                            .Tools.Item("Display Generic New Samples").SharedProps.Visible = False
                            .Tools.Item("Display Specific New Samples").SharedProps.Visible = False
                            .Tools.Item("Close New Samples").SharedProps.Visible = False
                            .Tools.Item("Import Documents from Specific Online Learning...").SharedProps.Visible = False
                            .Tools.Item("ResolveConflicts").SharedProps.Visible = False
                            .Tools.Item("ViewMode.Document").SharedProps.Visible = False
                            .Tools.Item("ViewMode.Batch").SharedProps.Visible = False
                            .Tools.Item("FieldChooser").SharedProps.Visible = False
                        End With
                        ' ListIndex is the row position in the grid and is -1 when no row is
                        ' selected. ItemData maps that row to an index into m_TrainList. For
                        ' example, if row 2 carries ItemData 7, listeners get position 2, the list
                        ' count and m_TrainList(7).
                        If Tree_Trainset.ListIndex > -1 Then
                            Dim docIndex As Integer
                            docIndex = Tree_Trainset.ItemData(Tree_Trainset.ListIndex)
                            RaiseEvent DocNodeCaretChanged(Tree_Trainset.ListIndex, Tree_Trainset.ListCount, m_TrainList(docIndex), False)
                        Else
                            ' With no selected row, listeners receive -1, 0 and Nothing, so they
                            ' can clear the shown document.
                            RaiseEvent DocNodeCaretChanged(-1, 0, Nothing, False)
                        End If
                        ' Re-applies the view chosen in the combo, which was made visible above.
                        ' The combo position is translated through m_ViewMapping to a view index,
                        ' so combo index 1 sends m_ViewMapping(1). Nothing is sent when no entry
                        ' is selected.
                        Dim cmbViews As Infragistics.Win.UltraWinToolbars.ComboBoxTool
                        cmbViews = CType(utmFileLists.Tools.Item("cmbViews"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
                        If cmbViews.SelectedIndex > -1 Then
                            m_SelViewIndex = m_ViewMapping(cmbViews.SelectedIndex)
                            RaiseEvent NewViewSelected(m_SelViewIndex)
                        End If

                    Case DocViewerSource.DocViewerFromSelection
                        Tree_Selection.BringToFront()
                        SetHeaderText(m_oResMgr.GetString("Selection"), "")

                        ' The selection grid can hold documents from two different sources.
                        ' m_SelListMode decides which array the row's ItemData indexes.
                        If Tree_Selection.ListIndex > -1 Then
                            Dim docIndex As Integer
                            docIndex = Tree_Selection.ItemData(Tree_Selection.ListIndex)
                            ' Only the benchmark and image-clustering modes raise a caret event
                            ' here. Any other mode raises none.
                            Select Case m_SelListMode
                                Case eSelectionSource.SelectionSourceBenchmark
                                    ' Exit Property leaves the setter at once. The caret handler
                                    ' call, the toolbar update, DocViewerSourceChanged and
                                    ' EnableTools are all skipped, even though the stored source
                                    ' has already changed.
                                    If m_SelNodeList Is Nothing Then
                                        Exit Property
                                    End If
                                    RaiseEvent DocNodeCaretChanged(Tree_Selection.ListIndex, Tree_Selection.ListCount, m_SelNodeList(docIndex), False)
                                Case eSelectionSource.SelectionSourceImgClustering
                                    ' The same early exit applies when the clustered node list has
                                    ' not been built.
                                    If m_SelNodesClustered Is Nothing Then
                                        Exit Property
                                    End If
                                    RaiseEvent DocNodeCaretChanged(Tree_Selection.ListIndex, Tree_Selection.ListCount, m_SelNodesClustered(docIndex), False)
                            End Select
                        Else
                            RaiseEvent DocNodeCaretChanged(-1, 0, Nothing, False)
                        End If

                        ' Calls the grid's caret-change handler directly with the current row. Its
                        ' processing therefore runs as if the user had moved the caret. This
                        ' happens before the toolbar below is updated.
                        Tree_Selection_CaretChange(Tree_Selection, New Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(Tree_Selection.ListIndex))

                        With utmFileLists
                            .Tools.Item("OpenFile").SharedProps.Visible = True
                            .Tools.Item("Select All").SharedProps.Visible = True
                            .Tools.Item(TOOLNAME_PERFORMOCRWITH).SharedProps.Visible = True
                            .Tools.Item("cmbViews").SharedProps.Visible = False
                            .Tools.Item("DeleteDocuments").SharedProps.Visible = True
                            .Tools.Item("DeleteAllDocuments").SharedProps.Visible = False
                            .Tools.Item("AddDocuments").SharedProps.Visible = False
                            .Tools.Item("AddToTrainingSet").SharedProps.Visible = True
                            .Tools.Item("TestScriptRuntimeEvents").SharedProps.Visible = False
                            .Tools.Item("Train for Extraction").SharedProps.Visible = False
                            .Tools.Item("OpenTestFolder").SharedProps.Visible = False
                            .Tools.Item("RecentTestFolder").SharedProps.Visible = False
                            .Tools.Item("NewTrainingFolder").SharedProps.Visible = False
                            .Tools.Item("SetAsDefault").SharedProps.Visible = False
                            .Tools.Item("ExcludeFolderFromTraining").SharedProps.Visible = False
                            .Tools.Item("RenameFolder").SharedProps.Visible = False
                            .Tools.Item("DeleteTrainingFolder").SharedProps.Visible = False
                            .Tools.Item("MoveDocument").SharedProps.Visible = True
                            .Tools.Item("cmbFolders").SharedProps.Visible = False
                            .Tools.Item("FilterOption").SharedProps.Visible = False
                            .Tools.Item("CreateTable").SharedProps.Visible = False
                            .Tools.Item("ChangeStateToCompleted").SharedProps.Visible = False
                            .Tools.Item("Refresh").SharedProps.Visible = False
                            .Tools.Item("Display Generic New Samples").SharedProps.Visible = False
                            .Tools.Item("Display Specific New Samples").SharedProps.Visible = False
                            .Tools.Item("Close New Samples").SharedProps.Visible = False
                            .Tools.Item("Import Documents from Specific Online Learning...").SharedProps.Visible = False
                            .Tools.Item("ResolveConflicts").SharedProps.Visible = False
                            .Tools.Item("ViewMode.Document").SharedProps.Visible = False
                            .Tools.Item("ViewMode.Batch").SharedProps.Visible = False
                            .Tools.Item("FieldChooser").SharedProps.Visible = False
                        End With

                    Case DocViewerSource.DocViewerFromExtrationTrainset
                        Tree_Extraction.BringToFront()
                        ' Same header rule as the classification training set: a missing class or
                        ' class ID 0 shows the no-class text.
                        If (m_oClass Is Nothing) OrElse (m_oClass.ClassID = 0) Then
                            SetHeaderText(m_oResMgr.GetString("Training Set Extr"), m_oResMgr.GetString("NoClassSelected"))
                        Else
                            SetHeaderText(m_oResMgr.GetString("Training Set Extr"), m_oClass.Name)
                        End If
                        'if extraction classes are not loaded then load

                        If Not m_bExtractionTrainingsetLoaded Then
                            ' The extraction folder list is built only on the first switch here,
                            ' guarded by m_bExtractionTrainingsetLoaded. Later switches reuse what
                            ' is loaded.
                            InitialzeFolderList(True, "")
                        End If
                        ' Folder management tools, the folder combo and conflict resolution are
                        ' shown only in this mode. The file-open, select-all and OCR tools are
                        ' hidden.
                        With utmFileLists
                            .Tools.Item("OpenFile").SharedProps.Visible = False
                            .Tools.Item("Select All").SharedProps.Visible = False
                            .Tools.Item(TOOLNAME_PERFORMOCRWITH).SharedProps.Visible = False
                            .Tools.Item("cmbViews").SharedProps.Visible = False
                            .Tools.Item("DeleteDocuments").SharedProps.Visible = True
                            .Tools.Item("DeleteAllDocuments").SharedProps.Visible = True
                            .Tools.Item("AddDocuments").SharedProps.Visible = False
                            .Tools.Item("AddToTrainingSet").SharedProps.Visible = False
                            .Tools.Item("TestScriptRuntimeEvents").SharedProps.Visible = False
                            .Tools.Item("Train for Extraction").SharedProps.Visible = False
                            .Tools.Item("OpenTestFolder").SharedProps.Visible = False
                            .Tools.Item("RecentTestFolder").SharedProps.Visible = False
                            .Tools.Item("NewTrainingFolder").SharedProps.Visible = True
                            .Tools.Item("SetAsDefault").SharedProps.Visible = True
                            .Tools.Item("ExcludeFolderFromTraining").SharedProps.Visible = True
                            .Tools.Item("RenameFolder").SharedProps.Visible = True
                            .Tools.Item("DeleteTrainingFolder").SharedProps.Visible = True
                            .Tools.Item("MoveDocument").SharedProps.Visible = True
                            .Tools.Item("cmbFolders").SharedProps.Visible = True
                            .Tools.Item("FilterOption").SharedProps.Visible = False
                            .Tools.Item("CreateTable").SharedProps.Visible = False
                            .Tools.Item("Refresh").SharedProps.Visible = False
                            .Tools.Item("ChangeStateToCompleted").SharedProps.Visible = False
                            .Tools.Item("Display Generic New Samples").SharedProps.Visible = False
                            .Tools.Item("Display Specific New Samples").SharedProps.Visible = False
                            .Tools.Item("Close New Samples").SharedProps.Visible = False
                            .Tools.Item("Import Documents from Specific Online Learning...").SharedProps.Visible = False
                            .Tools.Item("ResolveConflicts").SharedProps.Visible = True
                            .Tools.Item("ViewMode.Document").SharedProps.Visible = False
                            .Tools.Item("ViewMode.Batch").SharedProps.Visible = False
                            .Tools.Item("FieldChooser").SharedProps.Visible = False
                        End With

                        If Tree_Extraction.ListIndex > -1 Then
                            Dim docIndex As Integer
                            docIndex = Tree_Extraction.ItemData(Tree_Extraction.ListIndex)
                            ' Here ItemData is an index into the subnodes of the extraction
                            ' training set's root document, not into a separate array.
                            RaiseEvent DocNodeCaretChanged(Tree_Extraction.ListIndex, Tree_Extraction.ListCount, m_ExtractionTrainingFDS.RootDoc.Subnodes.ItemByIndex(docIndex), False)
                        Else
                            RaiseEvent DocNodeCaretChanged(-1, 0, Nothing, False)
                        End If

                    Case DocViewerSource.DocViewerFromMyNewSamples

                        Tree_NewSamples.BringToFront()
                        ' Unlike the training sets, the new samples are shown again on every
                        ' switch to this source, with no loaded flag.
                        ShowNewSamples()
                        ' Filtering, table creation, refresh, state change and the new-sample
                        ' display and import tools are shown only in this mode.
                        With utmFileLists
                            .Tools.Item("OpenFile").SharedProps.Visible = False
                            .Tools.Item("Select All").SharedProps.Visible = False
                            .Tools.Item(TOOLNAME_PERFORMOCRWITH).SharedProps.Visible = False
                            .Tools.Item("cmbViews").SharedProps.Visible = False
                            .Tools.Item("DeleteDocuments").SharedProps.Visible = True
                            .Tools.Item("DeleteAllDocuments").SharedProps.Visible = True
                            .Tools.Item("AddDocuments").SharedProps.Visible = False
                            .Tools.Item("AddToTrainingSet").SharedProps.Visible = True
                            .Tools.Item("TestScriptRuntimeEvents").SharedProps.Visible = False
                            .Tools.Item("Train for Extraction").SharedProps.Visible = m_bAllowInvoiceFeatures
                            .Tools.Item("OpenTestFolder").SharedProps.Visible = False
                            .Tools.Item("RecentTestFolder").SharedProps.Visible = False
                            .Tools.Item("NewTrainingFolder").SharedProps.Visible = False
                            .Tools.Item("SetAsDefault").SharedProps.Visible = False
                            .Tools.Item("ExcludeFolderFromTraining").SharedProps.Visible = False
                            .Tools.Item("RenameFolder").SharedProps.Visible = False
                            .Tools.Item("DeleteTrainingFolder").SharedProps.Visible = False
                            .Tools.Item("MoveDocument").SharedProps.Visible = False
                            .Tools.Item("cmbFolders").SharedProps.Visible = False
                            .Tools.Item("FilterOption").SharedProps.Visible = True
                            .Tools.Item("CreateTable").SharedProps.Visible = True
                            .Tools.Item("Refresh").SharedProps.Visible = True
                            .Tools.Item("ChangeStateToCompleted").SharedProps.Visible = True
                            .Tools.Item("Display Generic New Samples").SharedProps.Visible = True
                            .Tools.Item("Display Specific New Samples").SharedProps.Visible = True
                            .Tools.Item("Close New Samples").SharedProps.Visible = True
                            .Tools.Item("Import Documents from Specific Online Learning...").SharedProps.Visible = True
                            .Tools.Item("ResolveConflicts").SharedProps.Visible = False
                            .Tools.Item("ViewMode.Document").SharedProps.Visible = False
                            .Tools.Item("ViewMode.Batch").SharedProps.Visible = False
                            .Tools.Item("FieldChooser").SharedProps.Visible = False
                        End With

                        If Tree_NewSamples.ListIndex > -1 Then
                            Dim docIndex As Integer
                            docIndex = Tree_NewSamples.ItemData(Tree_NewSamples.ListIndex)
                            ' ItemData of the selected row indexes m_oTrainDocNodes. The position
                            ' and count passed are those of the grid rows.
                            RaiseEvent DocNodeCaretChanged(Tree_NewSamples.ListIndex, Tree_NewSamples.ListCount, m_oTrainDocNodes(Tree_NewSamples.ItemData(Tree_NewSamples.ListIndex)), False)
                        Else
                            RaiseEvent DocNodeCaretChanged(-1, 0, Nothing, False)
                        End If

                End Select

                ' Announces the change only after the grid, toolbar and caret events are settled.
                ' Listeners therefore see a consistent state, except when the selection case exits
                ' early.
                RaiseEvent DocViewerSourceChanged(m_CurrentFileList)
            End If
            ' Runs on every set, including a repeat of the current value, so tool enabling follows
            ' the current state even without a switch.
            EnableTools()
        End Set
    End Property

#End Region 'Properties

End Class
