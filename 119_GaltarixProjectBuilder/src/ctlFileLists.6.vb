' Handles the bulk and per-selection actions of a user control that shows several document lists.
' The lists are the training set, the extraction training set, the selection tree, the new-samples
' tree and a batch folder view. m_CurrentFileList decides which list an action reads from. The
' actions are deleting all documents, adding files to the selected class's training set, passing
' selected files to the main form for extraction or classification training, opening containing
' folders and launching an external XDoc browser. Most actions first check shared state
' (m_oProject.ReadOnly, m_oClass, m_SelViewIndex, m_ViewOptions) and return early with a message
' when a check fails.
Imports System.IO
Imports System.Runtime.InteropServices

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Image.PDFDocument
Imports Galtarix.Mailroom.Common
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared

Imports Galtarix.Memphis.TreeGrid

Partial Friend Class ctlFileLists
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Works in two passes: the first Select checks that the action is allowed for the active list,
    ''' and the second asks for confirmation and deletes. Any list source not named in either Select
    ''' does nothing.
    ''' </summary>
    Private Sub DeleteAllDocuments()
        Dim FilesToDel As Integer
        Dim MoveFile2Trash As Boolean
        Dim oClass As CscClass
        Dim ClassID As Integer
        Dim LearnsetItem As Integer
        Dim LearnsetPath As String
        Dim oViewOpts As clsViewOptions


        ' Both training lists need a writable project and a class with a nonzero ID. The
        ' new-samples list needs only a writable project.
        Select Case m_CurrentFileList
            Case DocViewerSource.DocViewerFromExtrationTrainset, DocViewerSource.DocViewerFromTrainset
                If Me.m_oProject.ReadOnly Then
                    MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                    Exit Sub
                End If
                If m_oClass Is Nothing Then
                    MessageBox.Show(m_oResMgr.GetString("No class selected"), m_IOEM.MsgBoxTitle)
                    Exit Sub
                ElseIf m_oClass.ClassID = 0 Then
                    MessageBox.Show(m_oResMgr.GetString("No class selected"), m_IOEM.MsgBoxTitle)
                    Exit Sub
                End If
            Case DocViewerSource.DocViewerFromMyNewSamples
                If Me.m_oProject.ReadOnly Then
                    MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                    Exit Sub
                End If
        End Select

        Select Case m_CurrentFileList
            Case DocViewerSource.DocViewerFromExtrationTrainset
                If MessageBox.Show(m_oResMgr.GetString("Delete all docs from folder?"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
                ' The extraction training set does its deletion in OnDeleteAllDocumentsExtraction
                ' once the user confirms.
                OnDeleteAllDocumentsExtraction()

            Case DocViewerSource.DocViewerFromTrainset
                Try
                    ' A view whose learnset is shared with another view holds no files of its own.
                    ' The loop follows LearnsetSharedView from view to view until it reaches one
                    ' that manages its own learnset, and that view's options are used below.
                    oViewOpts = GetViewOpts()
                    If (oViewOpts Is Nothing) Then Exit Sub
                    If oViewOpts.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView Then
                        Do While oViewOpts.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView
                            oViewOpts = m_ViewOptions.Item(oViewOpts.LearnsetSharedView)
                            Application.DoEvents()
                        Loop
                    End If
                    ' Copy-managed learnsets pass True to DeleteFileFromLearnset and
                    ' reference-managed ones pass False, each after its own confirmation text. Any
                    ' other mode skips the question and keeps the default False.
                    Select Case oViewOpts.LearnsetManagement
                        Case clsViewOptions.eLSManagement.eLSMCopy
                            If MessageBox.Show(m_oResMgr.GetString("Delete all docs?"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
                                Exit Sub
                            End If
                            MoveFile2Trash = True

                        Case clsViewOptions.eLSManagement.eLSMReference
                            If MessageBox.Show(m_oResMgr.GetString("Remove all docs?"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
                                Exit Sub
                            End If
                            MoveFile2Trash = False
                    End Select

                    ' The class object is fetched from the project by ID, so the project's own
                    ' instance is passed to DeleteFileFromLearnset.
                    ClassID = m_oClass.ClassID
                    oClass = m_oProject.ClassByID(ClassID)

                    ' Visits every trainset entry by index from 0 to count minus 1, so a count of
                    ' 3 visits 0, 1 and 2. Entries whose path is empty are skipped rather than
                    ' passed on.
                    FilesToDel = GetTrainsetCount()
                    For LearnsetItem = 0 To FilesToDel - 1
                        LearnsetPath = GetTrainsetSelectedPath(LearnsetItem)

                        If 0 < Len(LearnsetPath) Then
                            DeleteFileFromLearnset(LearnsetPath, oClass, oViewOpts.Learnset.RootDoc, MoveFile2Trash)
                        End If
                    Next LearnsetItem

                    ' Redisplays the class's learnset, updates the tools and reports the new row
                    ' count to listeners.
                    DisplayLearnsetDocs(ClassID, 0)
                    EnableTools()

                    RaiseEvent LearnSetChanged(Tree_Trainset.ListCount)

                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    dlgErrorMessage.ShowErrorEx(ex, "", "", False)
                End Try

            Case DocViewerSource.DocViewerFromMyNewSamples
                If MessageBox.Show(m_oResMgr.GetString("WarningDeleteAllNewSamples"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.No Then
                    Return
                End If
                OnDeleteAllDocumentsNewSamples()

        End Select
    End Sub

    ''' <summary>
    ''' Setting m_SelViewIndex to -1 makes OnAddDocuments and AddFilenamesToTrainingSet stop early,
    ''' because both require an index above 0.
    ''' </summary>
    Private Sub ClearTrainSetObjects()
        ClearTrainset()
        m_SelViewIndex = -1
        m_TrainList = Nothing
    End Sub

    Private Sub ClearExtractionTrainsetObject()
        ClearExtractionTrainset()
        m_ExtractionTrainingFDS = Nothing
    End Sub


    Private Sub ClearSelectionObjects()
        ClearSelection()
        m_SelNodeList = Nothing
        m_SelNodesClustered = Nothing
    End Sub

    Private Sub ClearSelection()
        Tree_Selection.Clear()
    End Sub

    ''' <summary>
    ''' Adds user-chosen files to the copy-managed learnset of the selected view. Each file first
    ''' goes through ConvertColorIfNeeded, and any temporary files that creates are collected in
    ''' TmpFiles.
    ''' </summary>
    Private Sub OnAddDocuments()
        Dim iNoFiles As Integer
        Dim iFile As Integer
        Dim fdlg As OpenFileDialog
        Dim dlgResult As DialogResult
        Dim oViewOpts As clsViewOptions
        Dim ColorTmpFilenamesCount As Integer
        Dim iTmp As Integer
        Dim TmpFiles As New Collection

        If Me.m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        ElseIf m_oClass Is Nothing Then
            Exit Sub
        ElseIf m_oClass.ClassID = 0 Then
            Exit Sub
        End If
        ' An index of 0 or less means no view is selected. In that case the method at most shows a
        ' message when there are no view options, and adds nothing.
        If m_SelViewIndex <= 0 Then
            If m_ViewOptions IsNot Nothing Then
                If m_ViewOptions.Count = 0 Then
                    MessageBox.Show(m_oResMgr.GetString("Cannot add docs"), m_IOEM.MsgBoxTitle, _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Else
            If m_ViewOptions.Count = 0 Then
                MessageBox.Show(m_oResMgr.GetString("Cannot add docs"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            oViewOpts = CType(m_ViewOptions.Item(m_SelViewIndex), clsViewOptions)
            ' Files can be added only when the learnset is copy-managed.
            If oViewOpts.LearnsetManagement <> clsViewOptions.eLSManagement.eLSMCopy Then
                MessageBox.Show(m_oResMgr.GetString("Cannot add to ref learnset"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            fdlg = New OpenFileDialog
            With fdlg
                .CheckFileExists = True
                .CheckPathExists = True
                ' The classifier document type "Tiff" offers TIF and PDF files; any other type
                ' offers text files.
                If oViewOpts.ClassifierDocType = "Tiff" Then
                    .Filter = "Tiff Files (*.tif)|*.tif|Pdf Files (*.pdf)|*.pdf"
                Else
                    .Filter = "Text Files (*.txt)|*.txt"
                End If
                .Title = m_oResMgr.GetString("Add docs to train set")
                .Multiselect = True
                dlgResult = .ShowDialog
                If dlgResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End With

            Dim TmpFile As String
            Dim filelist As New Collection
            iNoFiles = fdlg.FileNames.GetLength(0)
            Try
            For iFile = 0 To iNoFiles - 1
                ' The converted file name, or the original when no conversion happened, is what
                ' goes into the list passed on.
                TmpFile = ConvertColorIfNeeded(fdlg.FileNames(iFile), TmpFiles)
                filelist.Add(TmpFile, Nothing, Nothing, Nothing)
            Next iFile
            Call AddFilenamesToTrainingSet(filelist)
            EnableTools()

            Finally
            ColorTmpFilenamesCount = TmpFiles.Count
            For iTmp = 1 To ColorTmpFilenamesCount
                File.Delete(CType(TmpFiles(iTmp), String))
            Next iTmp
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Builds an array of file names from the active list's selection and hands it to the main form
    ''' to train extraction. Only the batch folder view, the selection tree and the new-samples tree
    ''' are handled.
    ''' </summary>
    Private Sub OnAddFromFilelistForExtraction()
        Dim setID As Integer
        Dim Filelist() As String
        Dim iFile As Integer
        Dim TreeToHandle As AxMpsTreeGrid = Nothing
        Dim Filename As String
        Dim oXDocInfo As CscXDocInfo
        Dim bRemoveTextInitFromTrainSet As Boolean

        If Me.m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' SetSelectedClassID returning False means no class is chosen in the class tree, so
        ' nothing is trained.
        If Not pfrmMain.SetSelectedClassID Then
            MessageBox.Show(m_oResMgr.GetString("No class selected in class tree"), m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        bRemoveTextInitFromTrainSet = False

        If m_CurrentFileList = DocViewerSource.DocViewerFromXFolder Then
            If BatchView.GetSelectedDocumentCount = 0 Then
                MessageBox.Show(m_oResMgr.GetString("No files selected."), m_IOEM.MsgBoxTitle)
                Exit Sub
            End If

            ' ReDim with the count as upper bound creates count plus 1 slots. The loop fills
            ' indexes 0 to count minus 1, and the last slot stays Nothing.
            ReDim Filelist(BatchView.GetSelectedDocumentCount)

            For setID = 0 To BatchView.GetSelectedDocumentCount - 1
                oXDocInfo = BatchView.GetSelectedDocument(setID)
                Filename = oXDocInfo.FileName
                ' When the document has no file name, or its name ends with "xdoc.xdc", the first
                ' source file of the document is used instead.
                If Len(Filename) = 0 OrElse Filename.ToLower.EndsWith("xdoc.xdc") Then
                    Filename = oXDocInfo.XDocument.CDoc.SourceFiles.ItemByIndex(0).FileName
                End If
                Filelist(setID) = Filename
            Next setID
        Else
            If m_CurrentFileList = DocViewerSource.DocViewerFromSelection Then
                TreeToHandle = Tree_Selection
            ElseIf m_CurrentFileList = DocViewerSource.DocViewerFromMyNewSamples Then
                TreeToHandle = Tree_NewSamples
                ' Retrain for extraction?
                Dim buResult As DialogResult
                ' With more than one new sample selected, the user is asked; a single sample
                ' counts as Yes. bRemoveTextInitFromTrainSet becomes True only when the user
                ' answers No.
                If TreeToHandle.SelCount > 1 Then
                    buResult = MessageBox.Show(m_oResMgr.GetString("WarningTrainWithoutEditDialog"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Else
                    buResult = DialogResult.Yes
                End If
                bRemoveTextInitFromTrainSet = Not (buResult = DialogResult.Yes)
            End If
            ' Any other list source leaves TreeToHandle as Nothing and returns without a message.
            If TreeToHandle Is Nothing Then
                Exit Sub
            ElseIf TreeToHandle.ListCount = 0 Then
                MessageBox.Show(m_oResMgr.GetString("No files present."), m_IOEM.MsgBoxTitle)
                Exit Sub
            ElseIf TreeToHandle.SelCount = 0 Then
                MessageBox.Show(m_oResMgr.GetString("No files selected."), m_IOEM.MsgBoxTitle)
                Exit Sub
            End If

            ReDim Filelist(TreeToHandle.SelCount)

            For iFile = 0 To TreeToHandle.SelCount - 1
                ' ListSelection(iFile) gives the row index of the iFile-th selected row, and that
                ' row's data tag holds the file path.
                Filename = CType(TreeToHandle.ItemDataTag(TreeToHandle.ListSelection(iFile)), String)
                Filelist(iFile) = Filename
            Next
        End If

        ' The file array must be set on the main form before TrainFilelistForExtraction runs,
        ' because it is passed only through that property.
        pfrmMain.AddToTrainSetFilenames = Filelist
        pfrmMain.TrainFilelistForExtraction(bRemoveTextInitFromTrainSet)
    End Sub

    ''' <summary>
    ''' Collects the selected file names like OnAddFromFilelistForExtraction. It also records
    ''' whether any file offers text or image content, then shows the class-drop popup with menu
    ''' entries enabled to match.
    ''' </summary>
    Private Sub OnAddFromFilelistToTrainingSet()
        Dim iFile As Integer
        Dim bHasTxtFiles As Boolean
        Dim bHasTiffImg As Boolean
        Dim bHasXIPImg As Boolean
        Dim Filelist() As String
        Dim FileSelCount As Integer
        Dim FInfo As FileInfo
        Dim Filename As String
        Dim oDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim oXDocInfo As CscXDocInfo
        Dim TreeToHandle As AxMpsTreeGrid = Nothing

        bHasTiffImg = False
        bHasTxtFiles = False
        bHasXIPImg = False

        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        If Not (pfrmMain.SetSelectedClassID) Then
            MessageBox.Show(m_oResMgr.GetString("No class selected in class tree"), m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        If m_CurrentFileList = DocViewerSource.DocViewerFromXFolder Then
            FileSelCount = BatchView.GetSelectedDocumentCount
            If FileSelCount = 0 Then
                MessageBox.Show(m_oResMgr.GetString("No files selected."), m_IOEM.MsgBoxTitle)
                Exit Sub
            End If

            ReDim Filelist(FileSelCount)

            For iFile = 0 To FileSelCount - 1
                oXDocInfo = BatchView.GetSelectedDocument(iFile)
                ' Documents initialized for extraction take the file name of their first source
                ' file rather than their own.
                If oXDocInfo.InitMode = CscXDocInfoInitMode.CscXDocInfoInitExtraction Then
                    Filename = oXDocInfo.XDocument.CDoc.SourceFiles.ItemByIndex(0).FileName
                Else
                    Filename = oXDocInfo.FileName
                End If
                If Len(Filename) = 0 OrElse Filename.ToLower.EndsWith("xdoc.xdc") Then
                    Filename = oXDocInfo.XDocument.CDoc.SourceFiles.ItemByIndex(0).FileName
                End If
                Filelist(iFile) = Filename
                ' A .xdc file is loaded to inspect its first page. A non-.txt source sets the
                ' image flag, and every .xdc sets the text flag. A .txt file sets text, and .tif
                ' or .pdf set image. For example, a.txt with b.pdf sets both flags, so all three
                ' menu entries are enabled; a lone a.tif enables only layout classification.
                FInfo = New FileInfo(Filename)
                If LCase(FInfo.Extension) = ".xdc" Then
                    oDoc = New Galtarix.Cascade.XDoc.CscXDocument
                    oDoc.Load(FInfo.FullName)
                    If Not LCase(oDoc.CDoc.Pages.ItemByIndex(0).SourceFileName).EndsWith(".txt") Then
                        bHasTiffImg = True
                    End If
                    bHasTxtFiles = True
                End If
                If LCase(FInfo.Extension) = ".txt" Then
                    bHasTxtFiles = True
                End If
                If LCase(FInfo.Extension) = ".tif" Then
                    bHasTiffImg = True
                End If
                If LCase(FInfo.Extension) = ".pdf" Then
                    bHasTiffImg = True
                End If
            Next iFile
        Else
            If m_CurrentFileList = DocViewerSource.DocViewerFromSelection Then
                TreeToHandle = Tree_Selection
            ElseIf m_CurrentFileList = DocViewerSource.DocViewerFromMyNewSamples Then
                TreeToHandle = Tree_NewSamples
            End If
            If (TreeToHandle.ListCount = 0) Then
                MessageBox.Show(m_oResMgr.GetString("No files present."), m_IOEM.MsgBoxTitle)
                Exit Sub
            End If

            FileSelCount = TreeToHandle.SelCount
            If FileSelCount = 0 Then
                MessageBox.Show(m_oResMgr.GetString("No files selected."), m_IOEM.MsgBoxTitle)
                Exit Sub
            End If

            ReDim Filelist(FileSelCount)

            For iFile = 0 To FileSelCount - 1
                Filename = CType(TreeToHandle.ItemDataTag(TreeToHandle.ListSelection(iFile)), String)
                Filelist(iFile) = Filename
                FInfo = New FileInfo(Filename)
                If LCase(FInfo.Extension) = ".xdc" Then
                    oDoc = New Galtarix.Cascade.XDoc.CscXDocument
                    oDoc.Load(FInfo.FullName)
                    If Not LCase(oDoc.CDoc.Pages.ItemByIndex(0).SourceFileName).EndsWith(".txt") Then
                        bHasTiffImg = True
                    End If
                    bHasTxtFiles = True
                End If
                If LCase(FInfo.Extension) = ".txt" Then
                    bHasTxtFiles = True
                End If
                If LCase(FInfo.Extension) = ".tif" Then
                    bHasTiffImg = True
                End If
                If LCase(FInfo.Extension) = ".pdf" Then
                    bHasTiffImg = True
                End If
            Next iFile
        End If

        ' The main form receives the file list before the popup, so whichever popup entry is
        ' chosen can read it.
        pfrmMain.AddToTrainSetFilenames = Filelist

        ' The Cancel entry is hidden before the popup is shown and made visible again afterwards.
        ' The combined entry is enabled only when both text and image content were found.
        pfrmMain.utmMain.Tools.Item("ClassDropCancel").SharedProps.Visible = False
        pfrmMain.utmMain.Tools.Item("Use for context classification").SharedProps.Enabled = bHasTxtFiles
        pfrmMain.utmMain.Tools.Item("Use for layout classification").SharedProps.Enabled = bHasTiffImg
        pfrmMain.utmMain.Tools.Item("Use for both classification types").SharedProps.Enabled = bHasTxtFiles And bHasTiffImg
        pfrmMain.utmMain.ShowPopup("CMenuClassDrop")
        pfrmMain.utmMain.Tools.Item("ClassDropCancel").SharedProps.Visible = True

    End Sub

    ''' <summary>
    ''' Gathers the files behind each selected batch object, groups them by folder and opens
    ''' Explorer on at most FolderLimit folders. Any exception is swallowed, so the action fails
    ''' silently.
    ''' </summary>
    Private Sub OnOpenContainingFolder()
        Const FolderLimit As Integer = 10

        Dim filename As String

        Try
            Dim filesOrFolders As New List(Of String)
            Dim selDocs As List(Of String) = BatchView.GetSelected(BatchEditing.ObjectType.All)
            Dim i As Integer = 0
            For Each xDocId As String In selDocs
                Dim xDocInfo As CscXDocInfo = BatchView.GetXDocInfoByIdentifier(xDocId)
                Dim selObjKind As BatchEditing.ObjectType
                Dim parentDocIdx As Integer
                Dim pageIdx As Integer
                ' The counter i is kept in step with selDocs, so GetSelectedObject returns the
                ' kind and page index of the same selected object.
                BatchView.GetSelectedObject(selObjKind, parentDocIdx, pageIdx, i)
                If selObjKind = BatchEditing.ObjectType.Batch Then
                    filename = BatchView.XRootFolder.FileName
                    ' For the batch itself only the root folder's file is listed, and only if it
                    ' exists on disk.
                    If File.Exists(filename) AndAlso Not filesOrFolders.Contains(filename) Then
                        filesOrFolders.Add(filename)
                    End If
                ElseIf selObjKind = BatchEditing.ObjectType.Document Then
                    ' Replacing the extension with "*" turns the document path into a pattern. For
                    ' example, C:\b\doc1.xdc becomes doc1.* in C:\b, so every file sharing the
                    ' document's base name there is included.
                    filename = Path.ChangeExtension(xDocInfo.FileName, "*")

                    Dim dirName As String = Path.GetDirectoryName(filename)
                    Dim filePattern As String = Path.GetFileName(filename)
                    Dim xDocFiles() As String = Directory.GetFiles(dirName, filePattern)

                    For Each xDocFile As String In xDocFiles
                        If Not filesOrFolders.Contains(xDocFile) Then
                            filesOrFolders.Add(xDocFile)
                        End If
                    Next
                    ' Each page's image file is added too; the Contains checks keep the list free
                    ' of duplicates.
                    For pageNr As Integer = 0 To xDocInfo.PageCount - 1
                        filename = xDocInfo.ImageFilename(pageNr)
                        If Not filesOrFolders.Contains(filename) Then
                            filesOrFolders.Add(filename)
                        End If
                    Next
                ElseIf selObjKind = BatchEditing.ObjectType.Page Then
                    filename = xDocInfo.ImageFilename(pageIdx)
                    If Not filesOrFolders.Contains(filename) Then
                        filesOrFolders.Add(filename)
                    End If
                End If
                i += 1
            Next


            ' Files are grouped by directory so each folder gets one Explorer call that shows all
            ' of its selected files.
            Dim foldersToFiles As New Dictionary(Of String, List(Of String))

            For Each filePath As String In filesOrFolders

                Dim folder As String = Path.GetDirectoryName(filePath)
                Dim filesInFolder As List(Of String) = Nothing
                If foldersToFiles.ContainsKey(folder) Then
                    filesInFolder = foldersToFiles(folder)
                Else
                    filesInFolder = New List(Of String)
                    foldersToFiles.Add(folder, filesInFolder)
                End If
                filesInFolder.Add(filePath)

            Next

            ' folderCount starts at 1 and the loop stops after the FolderLimit-th folder. With 12
            ' folders, the user is asked with 12 in the message, and OK opens the first 10
            ' enumerated.
            Dim folderCount As Integer = 1

            If (foldersToFiles.Count > FolderLimit) Then
                Dim question As String = m_oResMgr.GetString("Only10FoldersAreOpened")
                Dim buResult As DialogResult
                buResult = MessageBox.Show(String.Format(question, foldersToFiles.Count), m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel)
                If buResult = DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            For Each folder As KeyValuePair(Of String, List(Of String)) In foldersToFiles
                ShowSelectedInExplorer.FilesOrFolders(folder.Value)

                If folderCount >= FolderLimit Then
                    Exit For
                End If

                folderCount = folderCount + 1
            Next

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Launches XDocBrowser.exe from the directory of the running assembly, only if that file
    ''' exists. When a document or page is selected, it passes the quoted file name and the page
    ''' index, for example "C:\x\a.xdc" 2. Start errors are ignored.
    ''' </summary>
    Private Sub OnOpenWithXDocBrowser()
        Dim this As System.Reflection.Assembly

        this = System.Reflection.Assembly.GetExecutingAssembly()

        Dim executable As String = Path.Combine(Path.GetDirectoryName(this.Location), _
                                                "XDocBrowser.exe")

        If File.Exists(executable) Then
            Try
                Dim parameters As String = Nothing
                If BatchView.IsDocumentSelected Or BatchView.IsPageSelected Then
                    parameters = String.Format("""{0}"" {1}", _
                                               BatchView.XDocInfo.FileName, _
                                               BatchView.PageIndex)
                End If
                Process.Start(executable, parameters)
            Catch
                ' intentionally empty
            End Try
        End If
    End Sub

    Private Sub OnRecentTestFolder()
        pfrmMain.utmMain.ShowPopup("Recent Test Folder")
    End Sub

    ''' <summary>
    ''' Returns the file name to use for training and records every file it creates in tmpFilenames
    ''' so the caller can delete them. The extension checks ignore case, so "scan.Pdf" takes the PDF
    ''' branch, and names that are neither PDF nor TIF come back unchanged.
    ''' </summary>
    Private Function ConvertColorIfNeeded(ByVal Filename As String, ByVal tmpFilenames As Collection) As String
        Dim ColorSpace As CscImage
        Dim oPDF As Galtarix.Cascade.Image.PDFDocument.ICscPDFDocument
        Dim NewFileName As String

        If Not Filename.ToUpper.EndsWith(".PDF") Then
            If Not Filename.ToUpper.EndsWith(".TIF") Then
                Return Filename
            End If
        End If

        'Check color
        If Filename.ToUpper.EndsWith(".PDF") Then
            oPDF = New CscPDFDocument
            oPDF.Load(Filename)
            ' Page 0 of the PDF is rendered with 300, 300, and that image is passed to
            ' ConvertColor2Bitonal. The new name it returns is always recorded as a temporary
            ' file.
            ColorSpace = oPDF.GetImage(0, 300, 300)
            NewFileName = ConvertColor2Bitonal(ColorSpace, Filename)
            ' The image and PDF objects are released as COM objects right after use, and the PDF
            ' is unloaded before release.
            Marshal.ReleaseComObject(ColorSpace)
            ColorSpace = Nothing
            oPDF.Unload()
            Marshal.ReleaseComObject(oPDF)
            tmpFilenames.Add(NewFileName, Nothing, Nothing, Nothing)
            Return NewFileName
        End If

        If Filename.ToUpper.EndsWith(".TIF") Then
            NewFileName = ConvertColor2Bitonal(Filename)
            ' For TIF files an empty result means no converted file was made, so the original name
            ' is returned and nothing is recorded.
            If NewFileName = String.Empty Then
                Return Filename
            Else
                tmpFilenames.Add(NewFileName, Nothing, Nothing, Nothing)
                Return NewFileName
            End If
        End If

        Return Filename
    End Function

    ''' <summary>
    ''' Adds the files to the learnset of the selected view for oTargetClass, which defaults to
    ''' m_oClass. It does nothing without a selected view or a class with a nonzero ID, and refuses
    ''' learnsets that are not copy-managed.
    ''' </summary>
    Private Sub AddFilenamesToTrainingSet(ByVal Filelist As Collection, Optional ByVal oTargetClass As CscClass = Nothing)
        Dim ClassID As Integer
        Dim oViewOpts As clsViewOptions
        Dim curTopIdx As Integer

        If m_SelViewIndex <= 0 Then
            Exit Sub
        End If
        If oTargetClass Is Nothing Then
            oTargetClass = m_oClass
        End If
        If oTargetClass Is Nothing Then
            Exit Sub
        ElseIf oTargetClass.ClassID = 0 Then
            Exit Sub
        End If

        ClassID = oTargetClass.ClassID

        oViewOpts = CType(m_ViewOptions.Item(m_SelViewIndex), clsViewOptions)

        If oViewOpts.LearnsetManagement <> clsViewOptions.eLSManagement.eLSMCopy Then
            Call MessageBox.Show(m_oResMgr.GetString("Cannot add to ref learnset"), m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        If modClsTrainSet.AddFilelist2Trainset(m_oProject, _
                                      oViewOpts.LearnsetPath, _
                                      Filelist, _
                                      ClassID, _
                                      oViewOpts.ExistingLearnsetFilemask, _
                                      oViewOpts.ClassifierDocType, _
                                      oViewOpts.Learnset.RootDoc) Then
            ' The top row index is saved before DisplayLearnsetDocs and restored afterwards, so
            ' the list keeps its scroll position across the refresh. Listeners learn which class
            ' changed.
            curTopIdx = Tree_Trainset.TopIndex
            DisplayLearnsetDocs(ClassID, 0)
            RaiseEvent LearnSetModified(ClassID)
            Tree_Trainset.TopIndex = curTopIdx
        End If

    End Sub


    ''' <summary>
    ''' Redraws the header label when system colors change so it follows the new color scheme.
    ''' </summary>
    Private Sub lblHeader_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.SystemColorsChanged
        RefreshUltraLabel(Me.lblHeader)
    End Sub
End Class
