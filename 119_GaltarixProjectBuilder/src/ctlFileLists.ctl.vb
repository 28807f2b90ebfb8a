' Fills and keeps up to date the document lists of a user control: new samples, training set,
' selection, extraction and a batch view. It also writes classification results into their rows
' and moves the caret between documents. New-sample rows point back into m_oTrainDocs through
' ItemData, and training-set rows point into m_TrainList the same way. m_CurrentFileList picks
' which list classification updates and next/previous navigation act on. Navigation calls each
' list's CaretChange handler directly, so changing the row also loads the document the handler
' shows. Actions that change project data stop first with a message when the project is read-only.
Option Strict Off
Option Explicit On

Imports System.IO

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Locator
Imports Galtarix.Shared
Imports Galtarix.ProjectExtension
Imports Galtarix.Memphis.TreeGrid

Partial Friend Class ctlFileLists
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Loads the XDC file behind the given new-samples row into a new CscXDocument and passes it to
    ''' listeners of CreateClassAndTableLocator. The control keeps no reference to the loaded
    ''' document.
    ''' </summary>
    Private Sub OnCreateTable(ByVal TreeIndex As Integer)

        Dim hInstance As Integer
        Dim oTrainDoc As TrainDoc
        Dim oTmpXDoc As Galtarix.Cascade.XDoc.CscXDocument

        ' The read-only check runs before the index check, so a read-only project shows the
        ' message even when no row is given.
        If m_oProject.ReadOnly Then
            '  project is write protected
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' -1 is the list's "no row" value; without this guard ItemData(-1) would be read.
        If TreeIndex = -1 Then Return

        hInstance = Tree_NewSamples.ItemData(TreeIndex)
        ' The row's ItemData is used as the index into m_oTrainDocs. InsertNewSampleFiles sets
        ' it to the document's index in m_oTrainDocs.
        oTrainDoc = m_oTrainDocs.Item(Tree_NewSamples.ItemData(TreeIndex))
        ' A new document is built on each call, so repeated calls never share XDoc state between
        ' listeners.
        oTmpXDoc = New Galtarix.Cascade.XDoc.CscXDocument
        oTmpXDoc.Load(oTrainDoc.XDCFilePath)

        RaiseEvent CreateClassAndTableLocator(oTmpXDoc)

    End Sub

    ''' <summary>
    ''' Rebuilds the new-samples grid from m_oTrainDocs, skipping deleted documents, then sizes the
    ''' columns and refreshes the tools. It is the only code shown that fills this grid;
    ''' ShowNewSamples calls it only when the new-samples database is open.
    ''' </summary>
    Private Sub InsertNewSampleFiles()
        Dim i, nListIdx, nWidth, nTreeWidth As Integer

        With Tree_NewSamples

            ' The grid is cleared first. When m_oTrainDocs is Nothing the grid stays empty, but
            ' column sizing, AdjustNewSamplesTree and EnableTools still run below.
            Call .Clear()

            If Not m_oTrainDocs Is Nothing Then
                Dim oTrainDoc As TrainDoc

                For i = 0 To m_oTrainDocs.Count - 1 Step +1
                    oTrainDoc = m_oTrainDocs.Item(i)

                    If oTrainDoc.IsDeleted = False Then
                        'Display amount files
                        nListIdx = .AddItem(oTrainDoc.XDCFilename)
                        ' ItemData stores the loop index i, not the row's list position.
                        ' Deleted documents get no row, so from the first deleted one onward
                        ' the two no longer match.
                        .ItemData(nListIdx) = i
                        .ItemDataTag(nListIdx) = oTrainDoc.XDCFilePath
                        ' Only completed documents get the trained icon at build time;
                        ' OnSetCompleted later sets or removes it per row.
                        If oTrainDoc.Completed Then .ItemPicture(nListIdx) = picTrained.Image
                        .CellText(nListIdx, COL_NEWSAMPLES_BATCHNAME) = oTrainDoc.BatchName
                        .CellText(nListIdx, COL_NEWSAMPLES_BATCHCLASSNAME) = oTrainDoc.BatchClassName
                        .CellText(nListIdx, COL_NEWSAMPLES_COMMENT) = oTrainDoc.TrainComment
                        .CellText(nListIdx, COL_NEWSAMPLES_INSERTDATE) = oTrainDoc.InsertDate
                        .CellText(nListIdx, COL_NEWSAMPLES_NTSTATION) = oTrainDoc.NTStation
                        .CellText(nListIdx, COL_NEWSAMPLES_NTUSERNAME) = oTrainDoc.NTUsername
                        .CellText(nListIdx, COL_NEWSAMPLES_GROUPVALUE) = oTrainDoc.GroupValue
                        .CellText(nListIdx, COL_NEWSAMPLES_PAGECOUNT) = oTrainDoc.PageCount
                        ' A set flag is shown as the train picture with a one-space text; an unset
                        ' flag gets no picture and a two-space text, so the two cases also differ
                        ' in cell text.
                        If oTrainDoc.TrainClassification Then
                            .CellPicture(nListIdx, COL_NEWSAMPLES_TRAINCLS) = picTrain.Image
                            .CellText(nListIdx, COL_NEWSAMPLES_TRAINCLS) = " "
                        Else
                            .CellText(nListIdx, COL_NEWSAMPLES_TRAINCLS) = "  "
                        End If

                        If oTrainDoc.TrainExtraction Then
                            .CellPicture(nListIdx, COL_NEWSAMPLES_TRAINEXTR) = picTrain.Image
                            .CellText(nListIdx, COL_NEWSAMPLES_TRAINEXTR) = " "
                        Else
                            .CellText(nListIdx, COL_NEWSAMPLES_TRAINEXTR) = "  "
                        End If

                    End If

                Next
            End If

        End With

        ' optimize width of all columns
        nTreeWidth = 0
        ' Each column is first made optimal and its resulting width is added up. For example,
        ' widths of 80, 120 and 50 give a HorizontalExtent of 250.
        For i = 0 To Tree_NewSamples.Columns - 1 Step +1
            Tree_NewSamples.MakeColumnOptimal(i)
            nWidth = CInt(Tree_NewSamples.ColumnWidth(i))
            nTreeWidth = nTreeWidth + nWidth
        Next i

        ' adjust the width of the listbox
        Tree_NewSamples.HorizontalExtent = nTreeWidth

        ' This runs after the extent was summed, so the extent includes the widths of columns that
        ' AdjustNewSamplesTree may then set to 0.
        Call AdjustNewSamplesTree()
        Call EnableTools()

    End Sub

    ''' <summary>
    ''' Sets or clears the completed flag on every selected new-samples document, or on the caret
    ''' row if nothing is selected, and keeps the row icon in step. Row ItemData is used as the
    ''' index into m_oTrainDocs, as set by InsertNewSampleFiles.
    ''' </summary>
    Private Sub OnSetCompleted(ByVal bCompleted As Boolean)

        Dim bListItemFound As Boolean
        Dim oTrainDoc As TrainDoc

        bListItemFound = False

        If m_oProject.ReadOnly Then
            '  project is write protected
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        Dim i As Integer
        For i = 0 To Tree_NewSamples.ListCount - 1 Step +1
            If Tree_NewSamples.Selected(i) Then
                bListItemFound = True
                oTrainDoc = m_oTrainDocs.Item(Tree_NewSamples.ItemData(i))

                ' Documents already in the requested state are skipped, so UpdateCompleted is only
                ' called for real changes.
                If Not bCompleted = oTrainDoc.Completed Then

                    ' make sure to update TrainDoc object
                    oTrainDoc.UpdateCompleted(bCompleted)

                    ' The icon follows oTrainDoc.Completed after the update rather than
                    ' bCompleted, so the row shows what the object reports.
                    If oTrainDoc.Completed Then
                        Tree_NewSamples.ItemPicture(i) = picTrained.Image
                    Else
                        Tree_NewSamples.ItemPicture(i) = Nothing
                    End If
                End If
            End If

        Next i

        '  no sel item found in list => set caret item
        If Not bListItemFound Then
            ' Reached only when no row is selected; with no caret row (ListIndex -1) nothing
            ' changes.
            If Tree_NewSamples.ListIndex >= 0 Then
                oTrainDoc = m_oTrainDocs.Item(Tree_NewSamples.ItemData(Tree_NewSamples.ListIndex))

                If Not bCompleted = oTrainDoc.Completed Then

                    ' make sure to update TrainDoc object
                    oTrainDoc.UpdateCompleted(bCompleted)

                    If oTrainDoc.Completed Then
                        Tree_NewSamples.ItemPicture(Tree_NewSamples.ListIndex) = picTrained.Image
                    Else
                        Tree_NewSamples.ItemPicture(Tree_NewSamples.ListIndex) = Nothing
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the new-samples grid and fills it only when the new-samples database is open.
    ''' Otherwise it builds an info text that says why not, sets the header when this list is the
    ''' active source, and selects the first row.
    ''' </summary>
    Private Sub ShowNewSamples()

        Call Tree_NewSamples.Clear()

        ' Disabled state: no database object, no project, or the project's OLEnabled flag is off.
        ' The grid stays empty and m_NewSamplesInfo holds the "disabled" text.
        If m_oNewSamplesDB Is Nothing OrElse m_oProject Is Nothing OrElse Not m_oProject.OLEnabled Then
            m_NewSamplesInfo = m_oResMgr.GetString("InfoNewSamplesDisabled")
        Else
            ' The database is not open, so the text tells three cases apart: the directory is
            ' missing; the directory exists but the DB file is missing (this case also shows a
            ' message box); or both exist but no connection is open.
            If Not m_oNewSamplesDB.IsOpen Then
                If Directory.Exists(GetNewSamplesFilePath) Then

                    If File.Exists(GetNewSamplesDBFilename) Then
                        ' Directory & DB file exists, but we have no connection
                        ' Maybe the user has sessions-selection set to readonly, or there are persmission problems
                        m_NewSamplesInfo = m_oResMgr.GetString("InfoNewSamplesDBClosed") & " - " & GetNewSamplesFilePath()
                    Else
                        ' db file not found!!
                        m_NewSamplesInfo = m_oResMgr.GetString("InfoNewSamplesDBFileNotFound") & " - " & GetNewSamplesFilePath()
                        System.Windows.Forms.MessageBox.Show(m_oResMgr.GetString("ErrorNoDBFileFound"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                Else
                    m_NewSamplesInfo = m_oResMgr.GetString("InfoNewSamplesDirNotFound") & " - " & GetNewSamplesFilePath()
                End If
                ' EnableTools is called here because InsertNewSampleFiles, which calls it at its
                ' end, is not run on this path.
                Call EnableTools()
            Else
                ' With an open database, the info text is the database file path itself.
                m_NewSamplesInfo = m_oNewSamplesDB.DBFilePath
                Call InsertNewSampleFiles()
            End If
        End If

        ' The header is only rewritten when this list is the one shown. Its title tells the
        ' disabled or closed state, specific samples and generic samples apart.
        If FileListSource = DocViewerSource.DocViewerFromMyNewSamples Then
            If m_oNewSamplesDB Is Nothing OrElse Not m_oNewSamplesDB.IsOpen Then
                SetHeaderText(m_oResMgr.GetString("HeaderNewSamples"), m_NewSamplesInfo)
            Else

                If m_bDisplaySpecificSamples Then
                    SetHeaderText(m_oResMgr.GetString("HeaderSpecificNewSamples"), m_NewSamplesInfo)
                Else
                    SetHeaderText(m_oResMgr.GetString("HeaderGenericNewSamples"), m_NewSamplesInfo)
                End If

                Call AdjustNewSamplesTree()
            End If
        End If

        ' Row 0 is always selected when rows exist, but the caret handler, which loads the
        ' document, only runs when new samples is the current list.
        If Tree_NewSamples.ListCount > 0 Then
            If m_CurrentFileList = DocViewerSource.DocViewerFromMyNewSamples Then
                Call Tree_NewSamples_CaretChange(Tree_NewSamples, New _IMpsTreeGridEvents_CaretChangeEvent(0))
            End If
            Tree_NewSamples.Selected(0) = True
        End If

    End Sub

    ''' <summary>
    ''' Shows or hides the training-flag and comment columns depending on m_bDisplaySpecificSamples.
    ''' Hidden columns get width 0 and the Hidden style; shown ones get the White style and an
    ''' optimal width. The row header is resized in both cases.
    ''' </summary>
    Private Sub AdjustNewSamplesTree()

        If m_bDisplaySpecificSamples Then
            Tree_NewSamples.ColumnWidth(COL_NEWSAMPLES_TRAINCLS) = 0
            Tree_NewSamples.ColumnWidth(COL_NEWSAMPLES_TRAINEXTR) = 0
            Tree_NewSamples.ColumnWidth(COL_NEWSAMPLES_COMMENT) = 0
            Tree_NewSamples.ColumnStyle(COL_NEWSAMPLES_TRAINCLS) = TextStyleConstants.Hidden
            Tree_NewSamples.ColumnStyle(COL_NEWSAMPLES_TRAINEXTR) = TextStyleConstants.Hidden
            Tree_NewSamples.ColumnStyle(COL_NEWSAMPLES_COMMENT) = TextStyleConstants.Hidden
        Else
            Tree_NewSamples.ColumnStyle(COL_NEWSAMPLES_TRAINCLS) = TextStyleConstants.White
            Tree_NewSamples.ColumnStyle(COL_NEWSAMPLES_TRAINEXTR) = TextStyleConstants.White
            Tree_NewSamples.ColumnStyle(COL_NEWSAMPLES_COMMENT) = TextStyleConstants.White
            Tree_NewSamples.MakeColumnOptimal(COL_NEWSAMPLES_TRAINCLS)
            Tree_NewSamples.MakeColumnOptimal(COL_NEWSAMPLES_TRAINEXTR)
            Tree_NewSamples.MakeColumnOptimal(COL_NEWSAMPLES_COMMENT)
        End If

        Tree_NewSamples.MakeRowHeaderOptimal()
    End Sub

    ''' <summary>
    ''' The batch view is only rendered again when the field chooser dialog returns a true result; a
    ''' cancelled dialog leaves the view unchanged.
    ''' </summary>
    Private Sub OnFieldChooser()

        If m_FieldChooser.ShowDialog(Nothing) Then
            Call m_FieldChooser.Render(BatchView, False)
        End If

    End Sub

    ''' <summary>
    ''' The training-set header is only reset to "no class selected" when the training set is the
    ''' active source.
    ''' </summary>
    Public Sub ClearTrainset()
        Tree_Trainset.Clear()

        If FileListSource = DocViewerSource.DocViewerFromTrainset Then
            SetHeaderText(m_oResMgr.GetString("Training Set"), m_oResMgr.GetString("NoClassSelected"))
        End If
    End Sub

    Public Function GetTrainsetCount() As Integer
        Return Tree_Trainset.ListCount
    End Function

    Public Function GetTrainsetIndex() As Integer
        Return Tree_Trainset.ListIndex
    End Function

    ''' <summary>
    ''' Returns an empty string when the training set has no caret row; otherwise the full file path
    ''' stored in the row's ItemDataTag by DisplayLearnsetDocs.
    ''' </summary>
    Public Function GetTrainsetPath() As String
        If Tree_Trainset.ListIndex = -1 Then
            GetTrainsetPath = ""
        Else
            GetTrainsetPath = CStr(Tree_Trainset.ItemDataTag(Tree_Trainset.ListIndex))
        End If
    End Function

    ''' <summary>
    ''' Fills the training-set grid with the sample files of the selected view whose default class
    ''' is ClassId. It records each file's document node in m_TrainList and puts the caret on row
    ''' nSelectIdx. With no views or no selected view it returns after clearing the grid, without
    ''' setting m_bTrainsetLoaded.
    ''' </summary>
    Public Sub DisplayLearnsetDocs(ByVal ClassId As Integer, Optional ByVal nSelectIdx As Integer = 0)
        Tree_Trainset.Clear()

        If m_ViewOptions.Count = 0 Then
            Exit Sub
        End If

        If m_SelViewIndex < 0 Then
            Exit Sub
        End If

        ' BulkUpdate stays on while rows are added, and every exit after this line turns it off
        ' again.
        Tree_Trainset.BulkUpdate = True

        With CType(m_ViewOptions.Item(m_SelViewIndex), clsViewOptions)

            '-----------------------------------------------------------------------------------
            ' copy class-specific sample documents into treegrid list box
            '-----------------------------------------------------------------------------------
            If Not .Learnset Is Nothing Then
                ' A ClassId of 0 or less adds no rows, and m_TrainList is left as it was.
                If ClassId > 0 Then
                    Dim oSampleRoot As CscDocNode
                    oSampleRoot = .Learnset.RootDoc
                    ' A learnset without a root document ends here with an empty grid, but it
                    ' still counts as loaded.
                    If oSampleRoot Is Nothing Then
                        Tree_Trainset.BulkUpdate = False
                        m_bTrainsetLoaded = True
                        Exit Sub
                    End If
                    Dim oSampleClass As CscClass
                    oSampleClass = m_oProject.ClassByID(ClassId)
                    Dim oClassNode As CscDocNode
                    oClassNode = GetClassNode(oSampleClass, oSampleRoot, True)

                    ' m_TrainList is replaced on each fill, so ItemData values from an earlier
                    ' fill no longer match it.
                    m_TrainList = New Generic.List(Of CscDocNode)

                    Dim iCount As Integer
                    iCount = oClassNode.Subnodes.Count
                    For i As Integer = 0 To iCount - 1

                        Dim oFileNode As CscDocNode
                        oFileNode = oClassNode.Subnodes.ItemByIndex(i)

                        ' Only subnodes whose DefClassID equals ClassId are listed; other nodes
                        ' under the class node are skipped.
                        If (oFileNode.DefClassID = ClassId) Then
                            Dim sPath As String
                            Dim sFilename As String
                            Dim nListIdx As Integer
                            sPath = GetPathFromDocNode(oFileNode)

                            ' 4.1.0 process only available samples
                            On Error Resume Next
                            ' Errors are not raised from here on; Err is checked after each step
                            ' instead. Samples with an empty path, or whose FileInfo or AddItem
                            ' fails, get no row and no m_TrainList entry.
                            If Len(sPath) > 0 Then
                                Err.Clear()
                                Dim fi As FileInfo
                                fi = New FileInfo(sPath)
                                If Err.Number = 0 Then sFilename = fi.Name
                                If Err.Number = 0 Then nListIdx = Tree_Trainset.AddItem(sFilename)
                                ' Continue For skips both the m_TrainList entry and the row setup,
                                ' so a node is only added after its row was created.
                                If Err.Number <> 0 Then Continue For

                                ' 4.1.0 add sample document node to 'm_TrainList'
                                m_TrainList.Add(oFileNode)
                                Dim nGlobalIndex As Integer
                                nGlobalIndex = m_TrainList.Count - 1

                                Tree_Trainset.ItemDataString(nListIdx) = fi.DirectoryName
                                Tree_Trainset.ItemDataTag(nListIdx) = sPath

                                ' sample doc node type
                                If (fi.Extension.ToUpper() = ".PDF") Then
                                    ' The extension is compared upper-cased, so ".pdf" and ".Pdf"
                                    ' both get the PDF icon. Other files get the image icon only
                                    ' when the view's ClassifierDocType is exactly "Tiff",
                                    ' otherwise the generic file icon.
                                    Tree_Trainset.CellPicture(nListIdx, 0) = picPdfFile.Image
                                Else
                                    If .ClassifierDocType = "Tiff" Then
                                        Tree_Trainset.CellPicture(nListIdx, 0) = picImageFile.Image
                                    Else
                                        Tree_Trainset.CellPicture(nListIdx, 0) = picFile.Image
                                    End If
                                End If

                                ' ItemData holds the node's position in m_TrainList. It is written
                                ' last, after the directory (ItemDataString) and full path
                                ' (ItemDataTag) of the row.
                                Tree_Trainset.ItemData(nListIdx) = nGlobalIndex

                            End If
                        End If
                    Next
                End If
            End If
        End With

        Tree_Trainset.MakeRowHeaderOptimal()

        Tree_Trainset.BulkUpdate = False
        ' The caret is only placed when nSelectIdx is inside the list. For example, with 3 rows,
        ' nSelectIdx 3 leaves no caret, while 2 selects the last row. The caret handler runs only
        ' when the training set is the current list.
        If Tree_Trainset.ListCount > 0 Then
            If Tree_Trainset.ListCount > nSelectIdx Then
                Tree_Trainset.ListIndex = nSelectIdx
                Tree_Trainset.Selected(nSelectIdx) = True
                If m_CurrentFileList = DocViewerSource.DocViewerFromTrainset Then
                    Call Tree_Trainset_CaretChange(Tree_Trainset, New _IMpsTreeGridEvents_CaretChangeEvent(nSelectIdx))
                End If
            End If
        End If

        m_bTrainsetLoaded = True
    End Sub

    ''' <summary>
    ''' Returns the stored path of the given training-set row; the index is passed straight to the
    ''' grid without a range check.
    ''' </summary>
    Public Function GetTrainsetSelectedPath(ByVal Index As Integer) As String
        GetTrainsetSelectedPath = CStr(Tree_Trainset.ItemDataTag(Index))
    End Function

    ''' <summary>
    ''' Checks that the current selection source holds documents. For benchmark mode it also checks
    ''' that the node array and the list selection have the same count, and shows a message on
    ''' failure. It only shows messages and returns nothing.
    ''' </summary>
    Public Sub CheckLists()
        Select Case m_SelListMode

            Case eSelectionSource.SelectionSourceBenchmark
                If UBound(m_SelNodeList) < 0 Then
                    MessageBox.Show(m_oResMgr.GetString("No documents selected"), m_IOEM.MsgBoxTitle)
                    Exit Sub
                End If

                ' UBound is one less than the element count. For example, UBound 4 means 5 nodes,
                ' so GetSelectionCount must also return 5.
                If UBound(m_SelNodeList) + 1 <> GetSelectionCount() Then
                    MessageBox.Show(m_oResMgr.GetString("selection not consistent"), m_IOEM.MsgBoxTitle)
                    Exit Sub
                End If
            Case eSelectionSource.SelectionSourceImgClustering
                ' Clustering mode only checks for an empty set; it has no count consistency check.
                If m_SelNodesClustered.Count = 0 Then
                    MessageBox.Show(m_oResMgr.GetString("No document selected"), m_IOEM.MsgBoxTitle)
                    Exit Sub
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Refreshes classification columns for the current list. In the batch view it hands each
    ''' document to the CscXDocInfo overload by global index; in the tree lists it updates only the
    ''' selected rows. Any exception resets the cursor and is shown in the error dialog.
    ''' </summary>
    Public Sub UpdateAfterClassify(ByVal bClear As Boolean)
        ' update tree views with classification results
        Dim i As Integer
        Dim docNode As CscDocNode = Nothing
        Dim oResultTree As AxMpsTreeGrid = Nothing

        Try


            Select Case m_CurrentFileList
                Case DocViewerSource.DocViewerFromSelection
                    oResultTree = Tree_Selection
                Case DocViewerSource.DocViewerFromTrainset
                    oResultTree = Tree_Trainset
                Case DocViewerSource.DocViewerFromExtrationTrainset
                    oResultTree = Tree_Extraction
                Case DocViewerSource.DocViewerFromMyNewSamples
                    oResultTree = Tree_NewSamples
                ' The batch view exits from inside the Try, so the cursor reset below is skipped
                ' on this path.
                Case DocViewerSource.DocViewerFromXFolder

                    ' batch view
                    For i = 0 To BatchView.XRootFolder.GetTotalDocumentCount - 1
                        UpdateAfterClassify(BatchView.XRootFolder.GetDocInfoByGlobalIndex(i), bClear)
                    Next

                    Exit Sub

                ' Any other source leaves all lists unchanged.
                Case Else
                    Exit Sub
            End Select

            ' update columns for selected entries
            For i = 0 To oResultTree.SelCount - 1
                ' ItemData is translated to a document node by DocNodeByIndex, while
                ' ListSelection(i) gives the row to write into.
                docNode = DocNodeByIndex(oResultTree.ItemData(oResultTree.ListSelection(i)))
                UpdateClassificationResults(oResultTree, oResultTree.ListSelection(i), docNode)
            Next

            ' The cursor is reset both after success and in the Catch, so an error never leaves it
            ' changed.
            Cursor = Cursors.Default
        Catch Ex As Exception
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(Ex, "", "", False)
        End Try


    End Sub

    ''' <summary>
    ''' Updates only the given documents when the batch view is active. For any other source the
    ''' list is ignored and the selected rows of the active tree are refreshed instead.
    ''' </summary>
    Public Sub UpdateAfterClassify(ByVal XDocInfos As List(Of CscXDocInfo), ByVal bClear As Boolean)
        ' Update Classification Results
        Dim i As Integer

        If m_CurrentFileList = DocViewerSource.DocViewerFromXFolder Then

            Try
                For i = 0 To XDocInfos.Count - 1
                    UpdateAfterClassify(XDocInfos(i), bClear)
                Next

                Cursor = Cursors.Default
            Catch Ex As Exception
                Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(Ex, "", "", False)
            End Try

        Else
            ' Errors on this path are handled inside the bClear overload.
            UpdateAfterClassify(bClear)
        End If

    End Sub


    ''' <summary>
    ''' Writes one document's classification into its batch-view row: column 1 holds the class name
    ''' and icon, column 2 the confidence. The field chooser cells are rendered or cleared to match.
    ''' With bClear the row is reset to "not classified" unless the document is loaded.
    ''' </summary>
    Public Sub UpdateAfterClassify(ByVal XDocInfo As CscXDocInfo, ByVal bClear As Boolean)
        Dim nNewClassID As Integer
        Dim pClass As CscClass
        Dim pResult As CscResult
        Dim RowIndex As Integer
        Dim sClassName As String
        Dim dConf As Double
        Dim docNode As CscDocNode = Nothing
        sClassName = ""

        If bClear Then

            ' Keep result only if the document is modified (transformations done, exported)
            If XDocInfo.IsDocumentLoaded Then Exit Sub

            ' Clearing resets the class cell to the not-classified icon, empties the confidence
            ' cell and clears the extracted fields.
            RowIndex = BatchView.GetIndexOfObject(XDocInfo, True)

            BatchView.SetCellText(RowIndex, 1, " ")
            BatchView.SetCellPictureIDispatch(RowIndex, 1, Doc_NotClassified_Icon)


            BatchView.SetCellText(RowIndex, 2, " ")
            BatchView.SetCellPictureIDispatch(RowIndex, 2, Nothing)

            m_FieldChooser.ClearFields(BatchView, RowIndex)

        Else
            RowIndex = BatchView.GetIndexOfObject(XDocInfo, True)

            ' A missing classification result is handled by the Else branch below, which falls
            ' back to the extraction class.
            pResult = CType(XDocInfo.XDocument.ClassificationResult, CscResult)
            sClassName = ""

            If Not pResult Is Nothing Then
                ' get new class id from classification
                nNewClassID = pResult.FinalClassId(0)

                pClass = m_oProject.ClassByID(nNewClassID)

                If Not pClass Is Nothing Then
                    sClassName = m_oProject.ClassByID(nNewClassID).Name
                End If

                ' An empty name, whether from class id 0 or an unknown class, is shown the same as
                ' "not classified".
                If Len(sClassName) > 0 Then

                    ' document has been classified
                    BatchView.SetCellText(RowIndex, 1, sClassName)
                    BatchView.SetCellPictureIDispatch(RowIndex, 1, Doc_Classfied_Icon)

                    ' With final classes, the confidence of the first final class is shown;
                    ' without them, the best confidence at index 0.
                    If pResult.FinalClassCount > 0 Then
                        dConf = pResult.Confidence(pResult.FinalClassId(0))
                    Else
                        dConf = pResult.BestConfidence(0)
                    End If

                    ' The "0.0%" format multiplies by 100 and keeps one decimal, so 0.8734 shows
                    ' as "87.3%".
                    BatchView.SetCellText(RowIndex, 2, dConf.ToString("0.0%"))
                    BatchView.SetCellPictureIDispatch(RowIndex, 2, Nothing)

                    ' init field chooser with extraction results
                    m_FieldChooser.RenderFields(XDocInfo, BatchView, RowIndex)
                Else
                    ' nothing classified, class id = 0
                    ' remove class and confidence
                    BatchView.SetCellText(RowIndex, 1, " ")
                    BatchView.SetCellPictureIDispatch(RowIndex, 1, Doc_NotClassified_Icon)

                    BatchView.SetCellText(RowIndex, 2, " ")
                    BatchView.SetCellPictureIDispatch(RowIndex, 2, Nothing)

                    m_FieldChooser.ClearFields(BatchView, RowIndex)

                End If
            Else
                ' Without a classification result, the extraction class name is shown with the
                ' not-classified icon. A blank name leaves the confidence blank; a set name shows
                ' "0.0%". Fields are rendered in both cases.
                Dim strConf As String = " "
                sClassName = XDocInfo.XDocument.ExtractionClass

                If Len(sClassName) = 0 Then
                    sClassName = " "
                Else
                    dConf = 0
                    strConf = dConf.ToString("0.0%")
                End If

                BatchView.SetCellText(RowIndex, 1, sClassName)
                BatchView.SetCellPictureIDispatch(RowIndex, 1, Doc_NotClassified_Icon)

                BatchView.SetCellText(RowIndex, 2, strConf)
                BatchView.SetCellPictureIDispatch(RowIndex, 2, Nothing)

                m_FieldChooser.RenderFields(XDocInfo, BatchView, RowIndex)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the class name, confidence and icon of one tree row from a document node's ClsClassID
    ''' and its result under the project's classification result tag. Id 0 or less, or a result
    ''' without confidences, resets the row to the unknown-file icon with blank class and confidence
    ''' cells.
    ''' </summary>
    Private Sub UpdateClassificationResults(ByVal pTree As AxMpsTreeGrid, ByVal nRowIdx As Integer, ByVal pDocNode As CscDocNode)
        ' 4.1.0
        ' since the 4.1.0 Cascade, result-tree layout is identical to tree layout defined in cascade.ini 
        ' (necessary to display classification results as fields in treeview)
        Dim nNewClassID As Integer
        nNewClassID = 0

        nNewClassID = pDocNode.ClsClassID

        If nNewClassID > 0 Then

            ' 'd be nice to verify doc-type & icon ...
            pTree.CellPicture(nRowIdx, 0) = picClassified.Image


            ' always store result (confidence + name) to ListBox item, too
            Dim pResult As CscResult
            Dim sClassName As String

            pResult = pDocNode.GetResult(m_oProject.ClsResultRepTag())

            Dim oClass As CscClass
            oClass = m_oProject.ClassByID(nNewClassID)

            ' If the class id has no class, the method ends here, and the row keeps the classified
            ' icon set just above.
            If oClass Is Nothing Then
                Exit Sub
            End If

            sClassName = oClass.Name
            pTree.CellText(nRowIdx, COL_CLASS) = sClassName

            ' The class name is written before this check, but a result without confidences then
            ' blanks it again.
            If pResult.NumberOfConfidences > 0 Then

                Dim dConf As Double
                If pResult.FinalClassCount > 0 Then
                    dConf = pResult.Confidence(pResult.FinalClassId(0))
                Else
                    dConf = pResult.BestConfidence(0)
                End If

                pTree.CellText(nRowIdx, COL_CONFIDENCE) = dConf.ToString("0.0%")

            Else
                ' not classified
                pTree.CellText(nRowIdx, COL_CLASS) = " "
                pTree.CellText(nRowIdx, COL_CONFIDENCE) = " "
                pTree.CellPicture(nRowIdx, 0) = picFileUnknown.Image
                pTree.CellPicture(nRowIdx, COL_CLASS) = Nothing
            End If

        Else
            ' not classified
            pTree.CellText(nRowIdx, COL_CLASS) = " "
            pTree.CellText(nRowIdx, COL_CONFIDENCE) = " "
            pTree.CellPicture(nRowIdx, 0) = picFileUnknown.Image
            pTree.CellPicture(nRowIdx, COL_CLASS) = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Moves to the next document in the current list. In the tree lists the caret moves one row
    ''' down and only that row stays selected, and the list's CaretChange handler is called directly
    ''' so the viewer follows. On the last row nothing happens.
    ''' </summary>
    Public Sub UpdateListsAfterNextDocClicked()

        Select Case m_CurrentFileList
            Case DocViewerSource.DocViewerFromSelection
                If Tree_Selection.ListIndex < Tree_Selection.ListCount - 1 Then
                    Tree_Selection.Selected(Tree_Selection.ListIndex) = False
                    Tree_Selection.ListIndex = Tree_Selection.ListIndex + 1
                    Tree_Selection.Selected(Tree_Selection.ListIndex) = True
                    Call Tree_Selection_CaretChange(Tree_Selection, New _IMpsTreeGridEvents_CaretChangeEvent(Tree_Selection.ListIndex))
                End If

            Case DocViewerSource.DocViewerFromTrainset
                If Tree_Trainset.ListIndex < Tree_Trainset.ListCount - 1 Then
                    Tree_Trainset.Selected(Tree_Trainset.ListIndex) = False
                    Tree_Trainset.ListIndex = Tree_Trainset.ListIndex + 1
                    Tree_Trainset.Selected(Tree_Trainset.ListIndex) = True
                    Call Tree_Trainset_CaretChange(Tree_Trainset, New _IMpsTreeGridEvents_CaretChangeEvent(Tree_Trainset.ListIndex))
                End If

            Case DocViewerSource.DocViewerFromExtrationTrainset
                If Tree_Extraction.ListIndex < Tree_Extraction.ListCount - 1 Then
                    Tree_Extraction.Selected(Tree_Extraction.ListIndex) = False
                    Tree_Extraction.ListIndex = Tree_Extraction.ListIndex + 1
                    Tree_Extraction.Selected(Tree_Extraction.ListIndex) = True
                    Call Tree_Extraction_CaretChange(Tree_Extraction, New _IMpsTreeGridEvents_CaretChangeEvent(Tree_Extraction.ListIndex))
                End If

            Case DocViewerSource.DocViewerFromMyNewSamples
                If Tree_NewSamples.ListIndex < Tree_NewSamples.ListCount - 1 Then
                    Tree_NewSamples.Selected(Tree_NewSamples.ListIndex) = False
                    Tree_NewSamples.ListIndex = Tree_NewSamples.ListIndex + 1
                    Tree_NewSamples.Selected(Tree_NewSamples.ListIndex) = True
                    Call Tree_NewSamples_CaretChange(Tree_NewSamples, New _IMpsTreeGridEvents_CaretChangeEvent(Tree_NewSamples.ListIndex))
                End If

            ' In document mode without page display, the batch view steps through its tree; in any
            ' other mode it steps through documents directly.
            Case DocViewerSource.DocViewerFromXFolder
                ' batchview
                If m_ViewMode = eViewMode.Document AndAlso BatchView.DisplayPages = False Then
                    BatchView.GotoDocumentInTree(BatchView.GotoOptions.DOC_NEXT)
                Else
                    BatchView.GotoDocument(BatchView.GotoOptions.DOC_NEXT)
                End If


        End Select

    End Sub

    ''' <summary>
    ''' Page stepping only applies to the batch view; the tree lists ignore it.
    ''' </summary>
    Public Sub UpdateListsAfterPrevPageClicked()
        If m_CurrentFileList = DocViewerSource.DocViewerFromXFolder Then
            BatchView.GotoPage(BatchView.GotoOptions.DOC_PREV)
        End If
    End Sub

    Public Sub UpdateListsAfterNextPageClicked()
        If m_CurrentFileList = DocViewerSource.DocViewerFromXFolder Then
            BatchView.GotoPage(BatchView.GotoOptions.DOC_NEXT)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors UpdateListsAfterNextDocClicked one row up. The guard ListIndex &gt; 0 makes the
    ''' first row, and no caret (-1), a no-op.
    ''' </summary>
    Public Sub UpdateListsAfterPrevDocClicked()
        Select Case m_CurrentFileList
            Case DocViewerSource.DocViewerFromSelection
                If Tree_Selection.ListIndex > 0 Then
                    Tree_Selection.Selected(Tree_Selection.ListIndex) = False
                    Tree_Selection.ListIndex = Tree_Selection.ListIndex - 1
                    Tree_Selection.Selected(Tree_Selection.ListIndex) = True
                    Call Tree_Selection_CaretChange(Tree_Selection, New _IMpsTreeGridEvents_CaretChangeEvent(Tree_Selection.ListIndex))
                End If

            Case DocViewerSource.DocViewerFromTrainset
                If Tree_Trainset.ListIndex > 0 Then
                    Tree_Trainset.Selected(Tree_Trainset.ListIndex) = False
                    Tree_Trainset.ListIndex = Tree_Trainset.ListIndex - 1
                    Tree_Trainset.Selected(Tree_Trainset.ListIndex) = True
                    Call Tree_Trainset_CaretChange(Tree_Trainset, New _IMpsTreeGridEvents_CaretChangeEvent(Tree_Trainset.ListIndex))
                End If

            Case DocViewerSource.DocViewerFromExtrationTrainset
                If Tree_Extraction.ListIndex > 0 Then
                    Tree_Extraction.Selected(Tree_Extraction.ListIndex) = False
                    Tree_Extraction.ListIndex = Tree_Extraction.ListIndex - 1
                    Tree_Extraction.Selected(Tree_Extraction.ListIndex) = True
                    Call Tree_Extraction_CaretChange(Tree_Extraction, New _IMpsTreeGridEvents_CaretChangeEvent(Tree_Extraction.ListIndex))
                End If

            Case DocViewerSource.DocViewerFromMyNewSamples
                If Tree_NewSamples.ListIndex > 0 Then
                    Tree_NewSamples.Selected(Tree_NewSamples.ListIndex) = False
                    Tree_NewSamples.ListIndex = Tree_NewSamples.ListIndex - 1
                    Tree_NewSamples.Selected(Tree_NewSamples.ListIndex) = True
                    Call Tree_NewSamples_CaretChange(Tree_NewSamples, New _IMpsTreeGridEvents_CaretChangeEvent(Tree_NewSamples.ListIndex))
                End If

            Case DocViewerSource.DocViewerFromXFolder
                If m_ViewMode = eViewMode.Document AndAlso BatchView.DisplayPages = False Then
                    BatchView.GotoDocumentInTree(BatchView.GotoOptions.DOC_PREV)
                Else
                    BatchView.GotoDocument(BatchView.GotoOptions.DOC_PREV)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Returns Nothing when no view is selected; otherwise the selected entry of m_ViewOptions,
    ''' cast to clsViewOptions.
    ''' </summary>
    Public Function GetViewOpts() As clsViewOptions
        If m_SelViewIndex < 0 Then
            Return Nothing
        End If
        Return CType(m_ViewOptions.Item(m_SelViewIndex), clsViewOptions)
    End Function

    ''' <summary>
    ''' Passes True and the folder name on to InitialzeFolderList.
    ''' </summary>
    Public Sub SelectExtrTrainFld(ByVal sFolderName As String)
        InitialzeFolderList(True, sFolderName)
    End Sub

    ''' <summary>
    ''' FileName is ByRef, so the name made unique against the batch view's root folder is handed
    ''' back to whatever raised the event.
    ''' </summary>
    Private Sub m_XRootFolder_XDocumentCreated(ByRef FileName As String)
        FileName = CreateUniqueFilename(FileName, BatchView.XRootFolder)
    End Sub
End Class
