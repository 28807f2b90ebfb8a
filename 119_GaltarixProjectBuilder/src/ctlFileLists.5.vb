' Builds and drives the document lists of a file-list user control: it turns the current test
' folder's files into a batch folder for BatchView, sets up the extraction and new-samples trees,
' and sends select-all, open, read and delete commands to whichever list is active.
' m_CurrentFileList picks the list each command acts on, and m_ViewMode decides whether the batch
' view allows editing and deleting. FillBatchView first gives documents unique names with
' MakeUniqueFileNamesWithoutExtension, then saves or reloads each one as an .xdc before handing
' the folder to BatchView. Deleting asks for confirmation, then removes files from a learn set,
' first following any chain of views that share another view's learn set.
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared

Partial Friend Class ctlFileLists
    Inherits System.Windows.Forms.UserControl

    'Textkonstanten

    '    Private variables

    Private Const COL_NEWSAMPLES_INSERTDATE As Int32 = 10

    ''' <summary>
    ''' Works from m_CurrentTestFolder and needs both it and m_oProject; if either is Nothing it
    ''' returns and BatchView keeps its previous content.
    ''' </summary>
    Private Sub FillBatchView(ByVal TestFolder As clsTestFolder)
        If m_CurrentTestFolder Is Nothing Then
            Exit Sub
        ElseIf m_oProject Is Nothing Then
            Exit Sub
        End If

        Dim XFolder As Galtarix.Cascade.XDoc.CscXFolder = New Galtarix.Cascade.XDoc.CscXFolder
        BatchView.DisplayRowNumbers = True
        ' Sorting is allowed only while pages are not displayed.
        BatchView.AllowSorting = Not BatchView.DisplayPages
        BatchView.AllowDelete = (m_ViewMode = eViewMode.Batch)
        BatchView.DisplayBatchNode = m_ViewMode = eViewMode.Batch

        ' DocType is a bit set, so each flag is tested on its own and several can be on at once.
        ' The TIF/TXT/PDF branch is tried first, so a DocType with both ftTIF and ftXDC set is
        ' read from the raw files and the XDC flag is ignored.
        Dim bLoadPDF As Boolean = (m_CurrentTestFolder.DocType And clsTestFolder.eFileType.ftPDF) = clsTestFolder.eFileType.ftPDF
        Dim bLoadTif As Boolean = (m_CurrentTestFolder.DocType And clsTestFolder.eFileType.ftTIF) = clsTestFolder.eFileType.ftTIF
        Dim bLoadTxt As Boolean = (m_CurrentTestFolder.DocType And clsTestFolder.eFileType.ftTXT) = clsTestFolder.eFileType.ftTXT
        Dim bLoadXDC As Boolean = (m_CurrentTestFolder.DocType And clsTestFolder.eFileType.ftXDC) = clsTestFolder.eFileType.ftXDC
        Dim bLoadXFD As Boolean = (m_CurrentTestFolder.DocType And clsTestFolder.eFileType.ftXFD) = clsTestFolder.eFileType.ftXFD
        If bLoadTif Or bLoadTxt Or bLoadPDF Then
            ' Creates one doc info per raw TIF, text or PDF file found, optionally reading
            ' subdirectories, either flat or as subfolders.
            XFolder.InitFromDirectoryMixedFiles(m_CurrentTestFolder.Path, bLoadTif, bLoadTxt, bLoadPDF, m_CurrentTestFolder.ReadRecursive, m_CurrentTestFolder.ReadRecursiveAsFolders)
            ' Renaming runs before the save loop, so two sources that would produce the same .xdc
            ' name are saved to different files.
            MakeUniqueFileNamesWithoutExtension(XFolder)
            ' bAnswer records that the overwrite question has been asked, so the user sees it at
            ' most once per fill. Answering No sets bAnswerYes, and from then on every existing
            ' .xdc is loaded from disk instead of being overwritten. Answering Yes overwrites
            ' every existing .xdc.
            Dim bAnswer As Boolean = False
            Dim bAnswerYes As Boolean = False
            For i As Int32 = 0 To XFolder.GetTotalDocumentCount - 1
                Dim DocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = XFolder.GetDocInfoByGlobalIndex(i)
                If bLoadPDF Then
                    ' The PDF representation is built before the save below, so it is part of the
                    ' saved document.
                    createPDFRepresentationForDoc(DocInfo.XDocument)     ' create RealPDF  
                End If
                If System.IO.File.Exists(DocInfo.FileName) Then
                    If Not bAnswer Then
                        Select Case MessageBox.Show(Me.m_oResMgr.GetString("Error_OverwriteExistingXDCFile"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                            Case DialogResult.Cancel
                                ' Cancel leaves before m_XRootFolder and BatchView change;
                                ' documents already saved in earlier iterations stay on disk.
                                Exit Sub
                            Case DialogResult.No
                                bAnswerYes = True
                        End Select
                        bAnswer = True
                    End If
                    If Not bAnswerYes Then
                        Try
                            XFolder.GetDocInfoByGlobalIndex(i).XDocument.Save()
                        Catch ex As System.Exception
                            ' A failed save is reported and the loop goes on with the next
                            ' document.
                            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
                        End Try
                    Else
                        ' Loads the existing .xdc from disk and puts it into the doc info in place
                        ' of the document just built from the source file.
                        Dim NewDoc As New Galtarix.Cascade.XDoc.CscXDocument
                        NewDoc.Load(DocInfo.FileName)
                        DocInfo.ReplaceXDoc(NewDoc)
                    End If
                Else
                    Try
                        XFolder.GetDocInfoByGlobalIndex(i).XDocument.Save()
                    Catch ex As System.Exception
                        dlgErrorMessage.ShowErrorEx(ex, "", "", False)
                    End Try
                End If
                ' Each document is unloaded and memory is collected before the next one is
                ' handled.
                XFolder.GetDocInfoByGlobalIndex(i).UnloadDocument()
                GC.Collect()
            Next
            ' Only sets the folder file path; the folder is not written here.
            XFolder.FileName = System.IO.Path.Combine(m_CurrentTestFolder.Path, "Folder.xfd")

        ElseIf bLoadXDC Then
            ' Reads existing .xdc documents directly, without any conversion or overwrite
            ' question.
            XFolder.InitFromDirectory(m_CurrentTestFolder.Path, m_CurrentTestFolder.ReadRecursive, m_CurrentTestFolder.ReadRecursiveAsFolders, False)
            XFolder.FileName = System.IO.Path.Combine(m_CurrentTestFolder.Path, "Folder.xfd")
        ElseIf bLoadXFD Then
            ' Loads the folder file that the other branches only give a path to. Sorting is turned
            ' off for it, overriding the earlier setting.
            XFolder.Load(IO.Path.Combine(m_CurrentTestFolder.Path, "Folder.xfd"))
            BatchView.AllowSorting = False
        End If
        ' If no flag matched, the new empty CscXFolder is still used, so the view shows an empty
        ' batch.
        m_XRootFolder = XFolder
        m_XRootFolder.Displayname = m_oProject.RootFolder.Name
        m_oProject.InitializeFolderFieldsRecursive(CType(CObj(m_XRootFolder), Galtarix.Cascade.XDoc.CscXFolder))
        BatchView.AllowBatchEditing = (m_ViewMode = eViewMode.Batch)
        BatchView.InitBatch(m_XRootFolder, m_oProject)
        ' Stores the document count as it was right after loading.
        Me.m_rootFolderInitialDocsCount = m_XRootFolder.DocInfos.Count
    End Sub

    ''' <summary>
    ''' If two doc infos report the same file name, the first keeps it. Each later one is renamed to
    ''' its XDocument path without the extension, plus a suffix for its source type, plus ".xdc".
    ''' Example: a text-based duplicate whose XDocument file is C:\T\scan.xdc becomes
    ''' C:\T\scan_txt.xdc. Dictionary.Add throws if the new name is already a key.
    ''' </summary>
    Private Sub MakeUniqueFileNamesWithoutExtension(ByVal oXFolder As Galtarix.Cascade.XDoc.CscXFolder)
        ' Keys are compared case-insensitively, so names differing only in case are treated as
        ' duplicates.
        Dim oFileLookup As Dictionary(Of String, String) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For i As Int32 = 0 To oXFolder.GetTotalDocumentCount - 1
            Dim DocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = oXFolder.GetDocInfoByGlobalIndex(i)
            Dim fileName As String = DocInfo.FileName
            If oFileLookup.ContainsKey(fileName) Then
                Dim XDoc As Galtarix.Cascade.XDoc.CscXDocument = DocInfo.XDocument
                Dim foldername As String = System.IO.Path.GetDirectoryName(XDoc.FileName)
                Dim noExtensionFileName As String = System.IO.Path.GetFileNameWithoutExtension(XDoc.FileName)
                noExtensionFileName = System.IO.Path.Combine(foldername, noExtensionFileName)
                fileName = noExtensionFileName
                ' Init modes other than TIFF, text and PDF get no suffix, only ".xdc".
                Select Case DocInfo.InitMode
                    Case Galtarix.Cascade.XDoc.CscXDocInfoInitMode.XDocInfoInitMode_DefaultFromTiff
                        fileName += "_tif"
                    Case Galtarix.Cascade.XDoc.CscXDocInfoInitMode.XDocInfoInitMode_DefaultFromText
                        fileName += "_txt"
                    Case Galtarix.Cascade.XDoc.CscXDocInfoInitMode.XDocInfoInitMode_DefaultFromPdf
                        fileName += "_pdf"
                End Select
                fileName += ".xdc"
                XDoc.FileName = fileName
            End If
            ' The final name, renamed or not, is recorded, so later documents are compared against
            ' the names actually in use.
            oFileLookup.Add(fileName, String.Empty)
        Next
    End Sub

    ''' <summary>
    ''' Acts only when the document's first source file has type "PDF"; other documents are left
    ''' unchanged.
    ''' </summary>
    Private Sub createPDFRepresentationForDoc(ByVal document As Galtarix.Cascade.XDoc.CscXDocument)
        If document.CDoc.SourceFiles.Count > 0 AndAlso document.CDoc.SourceFiles.ItemByIndex(0).FileType = "PDF" Then
            ' No Word Seperators needed 
            Dim searchChars As String = String.Empty

            ' But use them from the proper ProfileIfnormation if available	
            If Not (m_oProject Is Nothing) Then
                ' Word separators come from the project's default recognition profile. With no
                ' project the empty string is passed.
                Dim profileId As Int32 = m_oProject.RecogProfiles.DefaultProfileIdPr
                searchChars = (CType(m_oProject.RecogProfiles.ItemByID(profileId), Galtarix.Memphis.FR.IMpsPageRecogProfile)).GetWordSeparators
            End If

            document.Representations.CreateFromPDF(searchChars)
        End If
    End Sub

    ''' <summary>
    ''' Sets up six columns, with column 4 widened to 300. Loads the sort arrow images from embedded
    ''' resources, and makes column 0 sort as strings.
    ''' </summary>
    Private Sub InitExtractionTree()
        With Me.Tree_Extraction
            .Clear()

            .Columns = 6
            .ColumnWidth(4) = 300
            .ColumnText(0) = m_oResMgr.GetString("Filename")
            .ColumnText(1) = m_oResMgr.GetString("Classname")
            .ColumnText(2) = m_oResMgr.GetString("Confidence")
            .ColumnText(3) = m_oResMgr.GetString("Date Modified")
            .ColumnText(4) = m_oResMgr.GetString("ConflictingFields")
            .ColumnText(5) = m_oResMgr.GetString("Validation Information")
            .OpenEnded = True
            .ColHeaderAppearance = HeaderAppearanceConstants.MpsSunken
            .NoFocusStyle = NoFocusStyleConstants.MpsNoFocusInvisible
            .RowColText = ""
            .MultiSelect = MultiSelectConstants.MpsSimpleMultiSelect
            .DragMethod = DragMethodConstants.MpsCustomDrag
        End With
        ' The resource name is resolved relative to the namespace of this control's type.
        Dim Stream As System.IO.Stream = Me.GetType().Module.Assembly.GetManifestResourceStream(Me.GetType(), "Sort.Down.png")
        m_SortDownImage = System.Drawing.Image.FromStream(Stream)
        Stream = Me.GetType.Module.Assembly.GetManifestResourceStream(Me.GetType(), "Sort.Up.png")
        m_SortUpImage = System.Drawing.Image.FromStream(Stream)
        m_ColSortTypeMap(0) = SortTypeConstants.MpsSortString
    End Sub

    ''' <summary>
    ''' Sets up eleven columns indexed by the COL_NEWSAMPLES_* constants. The two training columns
    ''' show buttons, and the comment column wraps text across the five item lines.
    ''' </summary>
    Private Sub InitNewSamplesTree()
        With Tree_NewSamples
            .Clear()
            ' Eleven columns give indices 0 to 10, so COL_NEWSAMPLES_INSERTDATE = 10 is the last
            ' column.
            .Columns = 11
            ' set column text
            .ColumnText(COL_NEWSAMPLES_FILENAME) = m_oResMgr.GetString("ColNewSamplesTreeFilename")
            .ColumnText(COL_NEWSAMPLES_TRAINCLS) = m_oResMgr.GetString("ColNewSamplesTreeTrainClassification")
            .ColumnText(COL_NEWSAMPLES_TRAINEXTR) = m_oResMgr.GetString("ColNewSamplesTreeTrainExtraction")
            .ColumnText(COL_NEWSAMPLES_COMMENT) = m_oResMgr.GetString("ColNewSamplesTreeComment")
            .ColumnText(COL_NEWSAMPLES_NTUSERNAME) = m_oResMgr.GetString("ColNewSamplesTreeNTUsername")
            .ColumnText(COL_NEWSAMPLES_NTSTATION) = m_oResMgr.GetString("ColNewSamplesTreeNTStation")
            .ColumnText(COL_NEWSAMPLES_BATCHCLASSNAME) = m_oResMgr.GetString("ColNewSamplesTreeBatchClassName")
            .ColumnText(COL_NEWSAMPLES_BATCHNAME) = m_oResMgr.GetString("ColNewSamplesTreeBatchName")
            .ColumnText(COL_NEWSAMPLES_GROUPVALUE) = m_oResMgr.GetString("ColNewSamplesTreeGroupValue")
            .ColumnText(COL_NEWSAMPLES_PAGECOUNT) = m_oResMgr.GetString("ColNewSamplesTreePageCount")
            .ColumnText(COL_NEWSAMPLES_INSERTDATE) = m_oResMgr.GetString("ColNewSamplesTreeInsertDate")

            .ColumnStyle(COL_NEWSAMPLES_TRAINCLS) = TextStyleConstants.MpsBtn
            .ColumnStyle(COL_NEWSAMPLES_TRAINEXTR) = TextStyleConstants.MpsBtn
            .OpenEnded = True
            .ColHeaderAppearance = HeaderAppearanceConstants.MpsSunken
            .NoFocusStyle = NoFocusStyleConstants.MpsNoFocusInvisible
            .RowColText = " "
            .MultiSelect = MultiSelectConstants.MpsSimpleMultiSelect
            .ItemLines = 5
            .ColumnTextStyle(COL_NEWSAMPLES_COMMENT) = TextStyleConstants.MpsWordWrapLargeText ' No DropDown
            .DragMethod = DragMethodConstants.MpsCustomDrag
        End With
    End Sub

    ''' <summary>
    ''' Tries the "Asci" text representation, then "Tiff", then "XDoc", and the first non-empty file
    ''' name wins. Example: with no text representation and a Tiff one that has a file, the Tiff
    ''' path is returned. If all are missing or empty, the result is "". Len returns 0 for Nothing,
    ''' so a missing file name also falls through.
    ''' </summary>
    Private Function GetPathFromDocNode(ByVal DocNode As CscDocNode) As String
        Dim sResult As String = ""
        Dim TxtRep As CscTextRepresentation = CType(DocNode.GetRepresentation("Asci"), CscTextRepresentation)
        If Not TxtRep Is Nothing Then
            sResult = TxtRep.FileName
        End If
        If Len(sResult) = 0 Then
            Dim TiffRep As Galtarix.Cascade.ImageClassifier.CscTiffRepresentation = CType(DocNode.GetRepresentation("Tiff"), Galtarix.Cascade.ImageClassifier.CscTiffRepresentation)
            If Not TiffRep Is Nothing Then
                sResult = TiffRep.FileName
            End If
            If Len(sResult) = 0 Then
                Dim XDocRep As CscXDocNode = CType(DocNode.GetRepresentation("XDoc"), CscXDocNode)
                If Not XDocRep Is Nothing Then
                    sResult = XDocRep.FileName
                End If
            End If
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' Marks every row of the active list as selected and then gives that list the focus. List
    ''' sources not named here do nothing.
    ''' </summary>
    Private Sub OnSelectAll()
        Select Case m_CurrentFileList
            Case DocViewerSource.DocViewerFromXFolder
                BatchView.SelectAll()
                BatchView.Select()
            Case DocViewerSource.DocViewerFromSelection
                Dim i As Int32
                For i = 0 To Tree_Selection.ListCount - 1
                    Tree_Selection.Selected(i) = True
                Next
                Tree_Selection.Select()
            Case DocViewerSource.DocViewerFromTrainset
                Dim i As Int32
                For i = 0 To Tree_Trainset.ListCount - 1
                    Tree_Trainset.Selected(i) = True
                Next
                Tree_Trainset.Select()
            Case DocViewerSource.DocViewerFromExtrationTrainset
                Dim i As Int32
                For i = 0 To Tree_Extraction.ListCount - 1
                    Tree_Extraction.Selected(i) = True
                Next
                Tree_Extraction.Select()
            Case DocViewerSource.DocViewerFromMyNewSamples
                Dim i As Int32
                For i = 0 To Tree_NewSamples.ListCount - 1
                    Tree_NewSamples.Selected(i) = True
                Next
                Tree_NewSamples.Select()
        End Select
    End Sub

    ''' <summary>
    ''' For tree lists, ItemData of the current row holds the index into the backing list, so row
    ''' order in the tree may differ from list order. A ListIndex below 0 means there is no current
    ''' row, and nothing is opened.
    ''' </summary>
    Private Sub OpenSelDocument()
        Dim ViewIndex As Int32
        Dim DocNode As CscDocNode
        Dim bWritable As Boolean
        Dim EditResult As dlgEditDocument.EditResult = dlgEditDocument.EditResult.Unchanged

        Select Case m_CurrentFileList
            Case DocViewerSource.DocViewerFromXFolder
                If BatchView.XDocInfo Is Nothing Then
                    Exit Sub
                End If
                ' Converts the batch entry to a doc node and shows it at the batch view's current
                ' page. If the conversion gives Nothing, nothing is shown.
                DocNode = modHelpers.ConvertXDocInfo2DocNode(m_oProject, BatchView.XDocInfo)
                If Not DocNode Is Nothing Then
                    RaiseEvent DisplayDocNodePage(DocNode, BatchView.PageIndex, True)

                End If
            Case DocViewerSource.DocViewerFromSelection
                If Tree_Selection.ListIndex < 0 Then Exit Sub
                ViewIndex = Tree_Selection.ItemData(Tree_Selection.ListIndex)
                ' m_SelListMode decides which backing list the index refers to. Other modes open
                ' nothing.
                Select Case m_SelListMode
                    Case eSelectionSource.SelectionSourceBenchmark
                        RaiseEvent DisplayDocNode(Me.m_SelNodeList(ViewIndex), True)
                    Case eSelectionSource.SelectionSourceImgClustering
                        RaiseEvent DisplayDocNode(Me.m_SelNodesClustered(ViewIndex), True)
                End Select
            Case DocViewerSource.DocViewerFromTrainset
                If Tree_Trainset.ListIndex < 0 Then Exit Sub
                ViewIndex = Tree_Trainset.ItemData(Tree_Trainset.ListIndex)
                RaiseEvent DisplayDocNode(m_TrainList(ViewIndex), True)
            Case DocViewerSource.DocViewerFromExtrationTrainset
                If Tree_Extraction.ListIndex < 0 Then Exit Sub
                ViewIndex = Tree_Extraction.ItemData(Tree_Extraction.ListIndex)
                ' The editor may change the document unless the project is read-only.
                bWritable = Not m_oProject.ReadOnly
                ' EditResult starts as Unchanged and is read back after the event to decide
                ' whether the list must be reloaded.
                RaiseEvent EditExtractionTrainingDocument(m_ExtractionTrainingFDS.RootDoc.Subnodes.ItemByIndex(ViewIndex), bWritable, EditResult)
                ' A changed or deleted document (the editor tells no class change apart) reloads the
                ' extraction folder list. An unchanged one leaves the list as it is.
                Select Case EditResult
                    Case dlgEditDocument.EditResult.Modified, dlgEditDocument.EditResult.Deleted
                        LoadExractionTrainingFolder(m_SelectedFolderName)
                    Case dlgEditDocument.EditResult.Unchanged
                        ' do nothing
                End Select

            Case DocViewerSource.DocViewerFromMyNewSamples
                If Tree_NewSamples.ListIndex < 0 Then Exit Sub
                ViewIndex = Tree_NewSamples.ItemData(Tree_NewSamples.ListIndex)
                ' New samples are always opened with False for the writable flag, and the edit
                ' result is not evaluated.
                RaiseEvent EditNewSamplesDocument(m_oTrainDocNodes(ViewIndex), False, EditResult)
        End Select
    End Sub

    ''' <summary>
    ''' Acts only when the batch view is the active list and has a current entry. It raises
    ''' ReadDocNode with that doc info and the given profile id.
    ''' </summary>
    Private Sub ReadDocument(ByVal ProfileId As Int32)
        Dim sPath As String
        Select Case m_CurrentFileList
            Case DocViewerSource.DocViewerFromXFolder
                If BatchView.XDocInfo Is Nothing Then Exit Sub
                sPath = BatchView.XDocInfo.FileName
                RaiseEvent ReadDocNode(CType(CObj(BatchView.XDocInfo), Galtarix.Cascade.XDoc.CscXDocInfo), ProfileId)
        End Select
    End Sub

    ''' <summary>
    ''' A read-only project only gets a warning. Otherwise each list asks with singular or plural
    ''' wording, chosen by its selection count, before deleting.
    ''' </summary>
    Private Sub DeleteSelDocument()
        Dim bEnableOn As Boolean
        Dim ClassId As Int32
        Dim oClass As CscClass
        Dim i As Int32
        Dim sPath As String
        Dim Msg As String
        Dim oViewOptions As clsViewOptions
        Dim DeletedItemCount As Int32
        Dim StartIndex As Int32

        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
        Else
            Select Case m_CurrentFileList
                Case DocViewerSource.DocViewerFromExtrationTrainset
                    If Me.Tree_Extraction.SelCount = 1 Then
                        Msg = m_oResMgr.GetString("Delete Doc?")
                    Else
                        Msg = m_oResMgr.GetString("Delete Docs?")
                    End If

                    If MessageBox.Show(Msg, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        Me.OnDeleteSelectedDocumentsExtraction()
                    End If
                Case DocViewerSource.DocViewerFromSelection
                    ' The selection list can be deleted from only while it holds a training set.
                    If Not Me.m_bSelectionIsTrainingSet Then Exit Sub
                    If Me.Tree_Selection.SelCount = 1 Then
                        Msg = m_oResMgr.GetString("Delete Doc?")
                    Else
                        Msg = m_oResMgr.GetString("Delete Docs?")
                    End If

                    If MessageBox.Show(Msg, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        ' Files are deleted from the learn set first, then the same rows are
                        ' removed from the selection list.
                        Me.OnDeleteSelectedDocumentsSelection()
                        Me.RemoveSelectedDocumentsFromSelection()
                    End If
                Case DocViewerSource.DocViewerFromTrainset
                    Try
                        ' Needs a class with a nonzero ID, view options, and at least one selected
                        ' row.
                        If m_oClass Is Nothing OrElse m_oClass.ClassID = 0 Then Exit Sub
                        oViewOptions = GetViewOpts()
                        If oViewOptions Is Nothing Then Exit Sub
                        If Me.Tree_Trainset.SelCount = 0 Then Exit Sub

                        ' A view that shares another view's learn set is replaced by that view,
                        ' repeatedly, until one manages its own learn set. That final view's mode
                        ' and learn set are used below.
                        If oViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView Then
                            Do
                                oViewOptions = m_ViewOptions.Item(oViewOptions.LearnsetSharedView)
                                Application.DoEvents()
                            Loop While oViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView
                        End If

                        ' Copy mode sets bEnableOn and uses "Delete" wording; Reference mode uses
                        ' "Remove". Any other mode leaves bEnableOn False.
                        Select Case oViewOptions.LearnsetManagement
                            Case clsViewOptions.eLSManagement.eLSMCopy
                                bEnableOn = True
                            Case clsViewOptions.eLSManagement.eLSMReference
                                bEnableOn = False
                        End Select
                        If (Me.Tree_Trainset.SelCount = 1) Then
                            If bEnableOn Then
                                Msg = m_oResMgr.GetString("Delete Doc?")
                            Else
                                Msg = m_oResMgr.GetString("Remove Doc?")
                            End If
                        ElseIf bEnableOn Then
                            Msg = m_oResMgr.GetString("Delete Docs?")
                        Else
                            Msg = m_oResMgr.GetString("Remove Docs?")
                        End If
                        If MessageBox.Show(Msg, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                            DeletedItemCount = 0
                            ' The current row is saved so the refreshed list can be shown near the
                            ' same position.
                            StartIndex = Me.Tree_Trainset.ListIndex
                            ' Rows are not removed inside the loop, because the tree is refreshed
                            ' only afterwards, so each index still matches its row.
                            For i = 0 To Me.Tree_Trainset.ListCount - 1
                                If Me.Tree_Trainset.Selected(i) = True Then
                                    sPath = Me.GetTrainsetSelectedPath(i)
                                    oClass = m_oClass
                                    ClassId = oClass.ClassID
                                    DeletedItemCount = DeletedItemCount + 1
                                    Galtarix.ProjectExtension.modClsTrainSet.DeleteFileFromLearnset(sPath, oClass, oViewOptions.Learnset.RootDoc, bEnableOn)
                                End If
                            Next
                            ' ClassId is set inside the loop, which runs for at least one row
                            ' because a selection exists. LearnSetChanged reports the row count
                            ' after the refresh.
                            Me.DisplayLearnsetDocs(ClassId, StartIndex)
                            If DeletedItemCount > 0 Then
                                RaiseEvent LearnSetChanged(Tree_Trainset.ListCount)
                            End If
                            Me.EnableTools()
                        End If
                    Catch ex As Exception
                        ' On an error the cursor is reset and the error is shown; rows already
                        ' deleted stay deleted.
                        Me.Cursor = Cursors.Default
                        dlgErrorMessage.ShowErrorEx(ex, "", "", False)
                    End Try

                Case DocViewerSource.DocViewerFromMyNewSamples
                    If Me.Tree_NewSamples.SelCount = 1 Then
                        Msg = m_oResMgr.GetString("WarningDeleteNewSample")
                    Else
                        Msg = m_oResMgr.GetString("WarningDeleteNewSamples")
                    End If

                    If MessageBox.Show(Msg, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        Me.OnDeleteSelectedDocumentsNewSamples()
                    End If
                ' Other list sources have no delete action.
                Case Else
                    Exit Sub
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Needs a valid selected view index, follows shared learn sets the same way DeleteSelDocument
    ''' does, and deletes each selected path from the learn set of the class in
    ''' m_SelectionSourceClassId.
    ''' </summary>
    Private Sub OnDeleteSelectedDocumentsSelection()
        If Me.m_SelectedSelectedViewIndex < 0 Then Exit Sub
        Dim bEnableOn As Boolean
        Dim oViewOptions As clsViewOptions = CType(m_ViewOptions.Item(m_SelectedSelectedViewIndex), clsViewOptions)
        If oViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView Then
            Do
                oViewOptions = m_ViewOptions.Item(oViewOptions.LearnsetSharedView)
                Application.DoEvents()
            Loop While oViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView
        End If
        Select Case oViewOptions.LearnsetManagement
            Case clsViewOptions.eLSManagement.eLSMCopy
                bEnableOn = True
            Case clsViewOptions.eLSManagement.eLSMReference
                bEnableOn = False
        End Select

        Dim DeletedDocArr() As String
        Dim i As Int32

        DeletedDocArr = GetSelectedDocumentsSelection()
        Dim oClass As CscClass = m_oProject.ClassByID(Me.m_SelectionSourceClassId)

        ' An empty array from GetSelectedDocumentsSelection deletes nothing.
        For i = 0 To DeletedDocArr.GetLength(0) - 1
            Galtarix.ProjectExtension.modClsTrainSet.DeleteFileFromLearnset(DeletedDocArr(i), oClass, oViewOptions.Learnset.RootDoc, bEnableOn)
        Next
    End Sub

End Class
