Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports Galtarix.ProjectBuilder.modHelpers
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common.LevelSet
Imports Galtarix.Mailroom.Common.BatchEditing
Imports Galtarix.Shared
Imports Infragistics

Partial Friend Class ctlFileLists
    Inherits UserControl

#Region "Member Variables"
    'resource manager

    'current project

    'holds the current file list

    'The name of the currently selected Folder

    'Selected fields for Extraction Sample creation

    'TrainDocs for the New Training Samples

    'DocNodes in a 1:1 relationship with  _oTrainDocs (for the use with the HYBRID Editor)

#End Region

#Region "Events"
#End Region

#Region "Utility Menu Button Events"
    ''' <summary>
    ''' Normalizes the selected documents in three phases: normalize and save, drop every candidate
    ''' file that is still referenced anywhere in the batch, then recycle the rest. Only the first
    ''' phase runs unless the user answered Yes and at least one document was saved.
    ''' </summary>
    Private Sub OnBVNormalize()
        'Tries to normalize the XDocuments in the batch view
        'Normalization makes sense if there were changes to multipage tiffs
        'like removing or adding pages or rearranging pages within a document.
        'In this case we optionally delete all orphan tiffs after normalization

        Dim iCountUpdatedDocuments As Integer = 0 'count of docs, that got normalized and and updated
        Dim iCountFailedNormalizations As Integer = 0 'count of updated docs, that could not get successfully normalized
        Dim iCountFailedSaves As Integer = 0  'count of normalize or save operations which failed with an error
        Dim iCountDeletedFiles As Integer = 0 'count of files with changes, which could be deleted successfully
        Dim iCountNotDeletedFiles As Integer = 0 'count of files with changes, which could NOT be deleted successfully

        Dim bIsLoaded As Boolean

        Dim iIndex As Integer
        Dim lTotalCount As Integer

        'list of objects with changes, which needs to get deleted 
        Dim slFilenames4Deletion As New List(Of String)

        'start with the currently selected objects in the batch view
        Dim slSelectedObjectIds As List(Of String) = Me.GetFileListSelected(ObjectType.Document)

        'nothing to do? ...
        If slSelectedObjectIds.Count = 0 Then
            ' With no documents selected, the user is not even asked.
            Exit Sub
        End If

        'get the user decision about deleting orphan tiffs
        Dim msgResult As MsgBoxResult
        ' Yes normalizes and deletes orphan files, No only normalizes, and Cancel does nothing.
        msgResult = MsgBox(m_oResMgr.GetString("Normalize_XDocsWillBeSaved_DeleteOrphans"), MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, m_IOEM.MsgBoxTitle)
        'cancel button clicked ...
        If msgResult = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        'show a progress bar
        Dim dlgProgress As New dlgSimpleProgress
        pfrmMain.AddOwnedForm(dlgProgress)
        dlgProgress.Title = m_oResMgr.GetString("Normalize_Title")
        dlgProgress.Message = m_oResMgr.GetString("Normalize_Message1")
        dlgProgress.Value = 0
        dlgProgress.Min = 0
        dlgProgress.Max = slSelectedObjectIds.Count
        dlgProgress.Show()

        'iterate all selected docs
        Dim slSourceFiles As List(Of String)
        Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
        Dim iSourceFiles As Integer
        Dim bIsNormalized As Boolean
        Dim e1 As Exception
        Dim iFile As Integer
        Dim e2 As Exception
        Dim strFilename As String
        Dim e3 As Exception

        For iIndex = 0 To slSelectedObjectIds.Count - 1
            'get a reference to the xdocument
            oXDocInfo = BatchView.GetXDocInfoByIdentifier(slSelectedObjectIds(iIndex))
            ' Remembers whether the document was loaded before this loop touched it, so that only
            ' documents this loop loaded are unloaded again.
            bIsLoaded = oXDocInfo.IsDocumentLoaded

            'get a list of the current source files
            slSourceFiles = New List(Of String)
            ' The source file names are captured before Normalize runs. This older list supplies
            ' the deletion candidates once the document has been saved.
            For iSourceFiles = 0 To oXDocInfo.XDocument.CDoc.SourceFiles.Count - 1
                slSourceFiles.Add(oXDocInfo.XDocument.CDoc.SourceFiles.ItemByIndex(iSourceFiles).FileName)
            Next iSourceFiles

            'normalize the document
            Try
                ' A False result counts as a failed normalization. An exception is counted in
                ' iCountFailedSaves instead. In both cases the document is not saved and its files
                ' are not queued for deletion.
                bIsNormalized = oXDocInfo.Normalize
                If Not bIsNormalized Then
                    'increase the error count
                    iCountFailedNormalizations += 1
                End If
            Catch e1
                'increase the error count
                iCountFailedSaves += 1
                'statement is for debugging purposes only
                bIsNormalized = False
            End Try

            'is normalization was done successfully?
            If bIsNormalized Then
                'then save the file
                Try
                    oXDocInfo.XDocument.Save()
                    oXDocInfo.UnloadDocument()

                    'remember the source files of this document as candidates for deletion
                    For iFile = 0 To slSourceFiles.Count - 1
                        ' Several documents can share one multipage tiff, so each file name is
                        ' queued only once.
                        If Not slFilenames4Deletion.Contains(slSourceFiles(iFile)) Then
                            slFilenames4Deletion.Add(slSourceFiles(iFile))
                        End If
                    Next iFile

                    'increase the normalization success count
                    iCountUpdatedDocuments += 1
                Catch e2
                    'increase the error count
                    iCountFailedSaves += 1
                End Try

            End If

            'unload document
            If Not bIsLoaded Then
                oXDocInfo.UnloadDocument()
            End If

            'cancel was pushed in the progress dialog -> we exit the for loop
            If dlgProgress.IsCanceled Then
                'hide the progress window and end the routine
                dlgProgress.Hide()
                pfrmMain.RemoveOwnedForm(dlgProgress)
                dlgProgress.Dispose()
                ' Cancelling here deletes no files and skips saving the root folder. Documents
                ' already saved in earlier iterations stay saved.
                Exit Sub
            End If

            'show the progress bar    
            dlgProgress.Value += 1
            ' Pumps messages so the progress dialog repaints and its Cancel button can set
            ' IsCanceled.
            Application.DoEvents()

        Next

        'has the user selected to delete the tiffs?
        If slFilenames4Deletion.Count > 0 AndAlso msgResult = MsgBoxResult.Yes Then
            'Inform the user, that we now the tiff files are deleted now
            dlgProgress.Title = m_oResMgr.GetString("Normalize_Title")
            dlgProgress.Message = m_oResMgr.GetString("Normalize_Message2")
            dlgProgress.Value = 0
            dlgProgress.Min = 0
            ' The second pass visits every document in the batch, not just the selected ones, so
            ' the maximum is the total document count.
            dlgProgress.Max = Me.BatchView.XRootFolder.GetTotalDocumentCount
            dlgProgress.Show()

            'remove all files, which belong to docs, which are still in XRoot from the list
            For lTotalCount = 0 To Me.BatchView.XRootFolder.GetTotalDocumentCount - 1
                'get a reference to the current XDoc
                oXDocInfo = Me.BatchView.XRootFolder.GetDocInfoByGlobalIndex(lTotalCount)
                bIsLoaded = oXDocInfo.IsDocumentLoaded

                'get a list of the current source files
                For iSourceFiles = 0 To oXDocInfo.XDocument.CDoc.SourceFiles.Count - 1
                    strFilename = oXDocInfo.XDocument.CDoc.SourceFiles.ItemByIndex(iSourceFiles).FileName
                    ' Each name appears at most once in the list, so a single Remove is enough.
                    ' Any file that some document in the whole batch still refers to leaves the
                    ' list and is kept. Example: documents A and B share scan.tif. A is
                    ' normalized, but B still lists scan.tif, so scan.tif is not deleted.
                    If slFilenames4Deletion.Contains(strFilename) Then _
                     slFilenames4Deletion.Remove(strFilename)
                Next iSourceFiles

                If dlgProgress.IsCanceled Then
                    'hide the progress window and end the routine
                    dlgProgress.Hide()
                    pfrmMain.RemoveOwnedForm(dlgProgress)
                    dlgProgress.Dispose()
                    ' Cancelling during the reference scan exits before any file is deleted.
                    Exit Sub
                End If

                'unload if it was not loaded before
                If Not bIsLoaded Then
                    oXDocInfo.UnloadDocument()
                End If

                'show the progress bar    
                dlgProgress.Value += 1
                Application.DoEvents()
            Next lTotalCount

            'now we can realy delete the orphan tiffs, to which at least one of our docs
            'did refer
            dlgProgress.Title = m_oResMgr.GetString("Normalize_Title")
            dlgProgress.Message = m_oResMgr.GetString("Normalize_Message3")
            dlgProgress.Value = 0
            dlgProgress.Min = 0
            dlgProgress.Max = slFilenames4Deletion.Count
            dlgProgress.Show()

            Dim strOrphanTiffList As String = ""
            For iFile = 0 To slFilenames4Deletion.Count - 1
                strOrphanTiffList &= vbNewLine & slFilenames4Deletion(iFile)
                'delete that file (the tiff files goes to the recycle bin,

                'strangely not the xdc-files. A messagebox is asked for confirmation anyway)
                'Catch all errors
                Try
                    ' Files go to the recycle bin and only error dialogs are shown. A failure is
                    ' counted and the loop continues with the next file.
                    My.Computer.FileSystem.DeleteFile(slFilenames4Deletion(iFile), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                    iCountDeletedFiles += 1
                Catch e3
                    iCountNotDeletedFiles += 1
                End Try

                If dlgProgress.IsCanceled Then
                    'hide the progress window and end the routine
                    dlgProgress.Hide()
                    pfrmMain.RemoveOwnedForm(dlgProgress)
                    dlgProgress.Dispose()
                    ' Cancelling during deletion leaves already deleted files in the recycle bin.
                    ' The root folder save and the summary are skipped.
                    Exit Sub
                End If

                'show the progress bar    
                dlgProgress.Value += 1
                Application.DoEvents()
            Next iFile
        End If

        dlgProgress.Hide()
        pfrmMain.RemoveOwnedForm(dlgProgress)
        dlgProgress.Dispose()

        'Save the XRootFolder
        m_XRootFolder.Save()

        'Inform the user
        MsgBox(String.Format(m_oResMgr.GetString("Normalize_Finished"), iCountUpdatedDocuments, iCountFailedNormalizations, iCountFailedSaves, iCountDeletedFiles), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)

    End Sub

    ''' <summary>
    ''' Resets the whole batch. Folders are reset to instance -1 and documents to 0. Documents are
    ''' not loaded here. They are flagged and unloaded, so their fields and class are deleted on
    ''' their next load.
    ''' </summary>
    Public Sub OnBVClearInfoRecursive()
        'To be called from the Project Root Menu to completely Reset the whole project via Cleared infos
        Dim oXRootFolder As Galtarix.Cascade.XDoc.CscXFolder
        Dim oFolderDef As CscFolderDef
        Dim lIndex As Integer
        Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo

        oXRootFolder = Me.BatchView.XRootFolder

        'set nextValidationInstance to -1 to reinit the instance count
        oXRootFolder.NextValidationInstance = -1
        oFolderDef = m_oProject.RootFolder

        If Not oFolderDef Is Nothing Then
            'initialize all fields on this folder
            oFolderDef.InitializeFolderFields(oXRootFolder)
        End If

        'iterate through all folders and set next validation instance = -1
        'to restart all counting
        For lIndex = 0 To Me.BatchView.XRootFolder.GetTotalFolderCount - 1 'For the given level.
            oXRootFolder = Me.BatchView.XRootFolder.GetFolderByGlobalIndex(lIndex)

            'likewise for all folderfields
            oXRootFolder.NextValidationInstance = -1
            ' A level without a folder definition keeps its field values but still has its
            ' instance counter reset.
            oFolderDef = m_oProject.FolderByLevel(oXRootFolder.Level)
            If Not oFolderDef Is Nothing Then
                'initialize all fields on this folder
                oFolderDef.InitializeFolderFields(oXRootFolder)
            End If
        Next lIndex

        For lIndex = 0 To Me.BatchView.XRootFolder.GetTotalDocumentCount - 1
            oXDocInfo = Me.BatchView.XRootFolder.GetDocInfoByGlobalIndex(lIndex)
            oXDocInfo.NextValidationInstance = 0
            'sets a flag so field values and classifications are deleted upon doc load.
            oXDocInfo.DeleteFieldsOnLoad = True
            oXDocInfo.DeleteClassOnLoad = True
            ' Unloading ensures the delete-on-load flags take effect the next time the document is
            ' opened.
            oXDocInfo.UnloadDocument()
            UpdateAfterClassify(oXDocInfo, True)
        Next lIndex

        If Not Me.BatchView.XDocInfo Is Nothing Then
            ' Loading the current document again applies the flags to it at once, so the view
            ' shows the cleared state.
            BatchView_LoadDocument(Me.BatchView.XDocInfo)
        Else
            BatchView_SelectionChanged(False)
        End If
    End Sub


    Private Sub OnBVClearInfo(ByVal eObjectType As ObjectType)
        Dim oXRootFolder As Galtarix.Cascade.XDoc.CscXFolder
        Dim lIndex As Integer
        Dim oXFolder As Galtarix.Cascade.XDoc.CscXFolder
        Dim oFolderDef As CscFolderDef
        Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
        Dim iIndex As Integer

        ' The root folder is reset only when the batch itself is part of a multi-selection. The
        ' loop below covers only the selected folders.
        If (eObjectType = ObjectType.Folder) AndAlso Me.BatchView.IsBatchMultiSelected Then
            oXRootFolder = Me.BatchView.XRootFolder
            'set nextValidationInstance to -1 to reinit the instance count
            oXRootFolder.NextValidationInstance = -1
            oFolderDef = m_oProject.RootFolder
            If Not oFolderDef Is Nothing Then
                'initialize all fields on this folder
                oFolderDef.InitializeFolderFields(oXRootFolder)
            End If
        End If

        If eObjectType = ObjectType.Folder Then
            For lIndex = 0 To Me.BatchView.GetSelectedFolderCount - 1
                oXFolder = Me.BatchView.GetSelectedFolder(lIndex)

                'set nextValidationInstance to -1 to reinit the instance count
                oXFolder.NextValidationInstance = -1

                'likewise for all folderfields
                oFolderDef = m_oProject.FolderByLevel(oXFolder.Level)
                If Not oFolderDef Is Nothing Then
                    'initialize all fields on this folder
                    oFolderDef.InitializeFolderFields(oXFolder)
                End If
            Next lIndex
        End If

        If eObjectType = ObjectType.Document Then
            For lIndex = 0 To Me.BatchView.GetSelectedDocumentCount - 1
                ' Unlike the recursive reset, selected documents are cleared immediately rather
                ' than flagged for the next load.
                oXDocInfo = Me.BatchView.GetSelectedDocument(lIndex)
                'set nextValidationInstance to 0
                'and remove all previous page index informations for
                'single instance information for document, pages, and lineitems

                oXDocInfo.NextValidationInstance = 0

                'remove all fields, class info & go back to "not yet classified"
                'this is one of the rare cases where we WANT to destroy the classification.
                oXDocInfo.ClearDocumentInformation()

                'clear the cache of the xdocinfo - important for the lineitem cache
                oXDocInfo.ClearCache()

                'update the docs class/type members and the Class/Type icons if necessary
                UpdateAfterClassify(oXDocInfo, True)

                'use the current cached node to update the view afterwards
                iIndex = Me.BatchView.GetIndexOfObject(oXDocInfo, True)

                'remove Class
                Me.BatchView.SetCellText(iIndex, 1, " ")
                ' Column 1 shows the class and column 2 the type. Class gets the not-classified
                ' icon to match the state left by ClearDocumentInformation.
                Me.BatchView.SetCellPictureIDispatch(iIndex, 1, Doc_NotClassified_Icon)

                'remove Type
                Me.BatchView.SetCellText(iIndex, 2, " ")
                Me.BatchView.SetCellPictureIDispatch(iIndex, 2, Nothing)

                'remove our fields from batch view
                Me.m_FieldChooser.ClearFields(Me.BatchView, iIndex)
            Next lIndex
        End If

        'reload the document to set the icons and other infos!
        'that way we should reload the icons from the PCS file to be formed just the right way
        If BatchView.XDocInfo IsNot Nothing Then
            ' Reloading restores icons and details for the current document after its information
            ' was removed.
            BatchView_LoadDocument(BatchView.XDocInfo)
        Else
            BatchView_SelectionChanged(False)
        End If
    End Sub


    ''' <summary>
    ''' sMenu only chooses the dialog title; an unknown value keeps the default title.
    ''' </summary>
    Private Sub OnBVAddDoc(ByVal sMenu As String)
        Dim iIndex As Integer
        Dim strFilename As String
        Dim strTargetFilename As String
        Dim strActPath As String


        Dim dlgFile As New OpenFileDialog
        dlgFile.Multiselect = True

        'let select the file we want to copy into the 
        'batch view
        Select Case sMenu
            Case "BVAddDoc"
                dlgFile.Title = m_oResMgr.GetString("UTM_BVAddDoc")
            Case "BVAddDocBefore"
                dlgFile.Title = m_oResMgr.GetString("UTM_BVAddDocBefore")
            Case Else
        End Select
        dlgFile.InitialDirectory = m_CurrentTestFolder.Path
        dlgFile.Filter = m_oResMgr.GetString("Filter_TIF_PDF")
        dlgFile.FileName = ""
        If dlgFile.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim lstFilenames(dlgFile.FileNames.Length - 1) As String 'The names of the files after being copied over

            For iIndex = 0 To dlgFile.FileNames.Length - 1
                strFilename = dlgFile.FileNames(iIndex)
                strActPath = IO.Path.GetDirectoryName(strFilename)
                'do we select it from the active directory - no copy, we add it "as is"
                If strActPath = m_CurrentTestFolder.Path Then
                    strTargetFilename = strFilename
                Else
                    'else we get a unique filename within the active project folder
                    strTargetFilename = IO.Path.GetFileName(strFilename)
                    strTargetFilename = m_CurrentTestFolder.Path & "\" & strTargetFilename
                    ' A unique name keeps an existing file from being overwritten. File.Copy with
                    ' overwrite False would throw on a clash.
                    strTargetFilename = Galtarix.Locator.modFiles.CreateUniqueFilename(strTargetFilename)

                    Try
                        System.IO.File.Copy(strFilename, strTargetFilename, False)
                    Catch e As Exception
                        MessageBox.Show(e.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' One failed copy aborts the whole add. Files already copied in this call
                        ' stay in the folder, but none is added to the batch view.
                        Exit Sub
                    End Try
                End If

                lstFilenames(iIndex) = strTargetFilename
            Next iIndex

            'add the document to the current active batch view
            Me.BatchView.AddDocument(lstFilenames)
        End If
    End Sub


    Private Sub OnBVAddPage(ByVal sMenu As String)
        Dim strTargetFilename As String 'The name of the files after being copied over
        Dim oFiAllocate As System.IO.FileInfo 'The FileInfo structure to determine the files length.


        Dim dlgFile As New OpenFileDialog
        dlgFile.Multiselect = False

        'let select the file we want to copy into the 
        'batch view
        Select Case sMenu
            Case "BVAddPage"
                dlgFile.Title = m_oResMgr.GetString("UTM_BVAddPage")
            Case "BVAddPageBefore"
                dlgFile.Title = m_oResMgr.GetString("UTM_BVAddPageBefore")
            Case Else
        End Select
        dlgFile.InitialDirectory = m_CurrentTestFolder.Path
        dlgFile.Filter = m_oResMgr.GetString("Filter_TIF")
        If dlgFile.ShowDialog() = Windows.Forms.DialogResult.OK Then


            Dim strActPath As String = IO.Path.GetDirectoryName(dlgFile.FileName)

            strTargetFilename = dlgFile.FileName

            'do we select it from the active directory - no copy, we add it "as is"
            If strActPath <> m_CurrentTestFolder.Path Then

                'else we get a unique filename within the active project folder
                oFiAllocate = New System.IO.FileInfo(dlgFile.FileName)
                strTargetFilename = m_CurrentTestFolder.Path & IO.Path.DirectorySeparatorChar & oFiAllocate.Name

                strTargetFilename = Galtarix.Locator.modFiles.CreateUniqueFilename(strTargetFilename)
                Try
                    ' Copy without overwrite throws if the target exists. The page is then not
                    ' added.
                    System.IO.File.Copy(dlgFile.FileName, strTargetFilename)
                Catch e As Exception
                    System.Windows.Forms.MessageBox.Show(e.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If

            'add the document to the current active batch view
            Me.BatchView.AddPage(strTargetFilename)
        End If
    End Sub


    Private Sub OnBVCopy()
        'include all objects which are actually in the batch view

        Me.BatchView.Copy()

    End Sub

    Private Sub OnBVClassify(ByVal bRecursive As Boolean)
        'include all objects which are actually in the batch view

        'classifies all currently selected objects
        pfrmMain.OnClassifySelectedItems(bRecursive)

    End Sub

    Private Sub OnBVExtract(ByVal bRecursive As Boolean)
        'include all objects which are actually in the batch view
        pfrmMain.OnExtractSelectedItems(bRecursive, ObjectType.Document)
    End Sub


    Private Sub OnBVExtractFolder(ByVal bRecursive As Boolean)
        'include all folders which are actually in the batch view
        pfrmMain.OnExtractSelectedItems(bRecursive, ObjectType.Folder)

    End Sub

    Private Sub OnBVProcess(ByVal bRecursive As Boolean)
        'include all objects which are actually in the batch view
        pfrmMain.OnProcessSelectedItems(bRecursive)

    End Sub

    Private Sub BatchView_CreatingNewXDocument(ByRef sFilename As String) Handles BatchView.CreatingNewXDocument
        ' The handler can replace the proposed name through ByRef. Here it is made unique within
        ' the root folder.
        sFilename = Galtarix.Locator.modFiles.CreateUniqueFilename(sFilename, BatchView.XRootFolder)
    End Sub

    Private Sub BatchView_RenameXDocument(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByRef sNewFilename As String) Handles BatchView.RenameXDocument
        ' A rename request always resolves to the document's current file name.
        sNewFilename = oXDocInfo.FileName
    End Sub

    Private Sub BatchView_SelectionChanged(ByVal SkipDocRefresh As Boolean) Handles BatchView.SelectionChanged
        'SkipDocRefresh is obsolete / only used as param of other routines
        'UpdateToolbar as well includes setting the enabled states of all
        'toolbar- and dropdown buttons

        'several buttons on the toolbar are dependent of a valid selection 
        'within the batch view
        Dim bValidFile As Boolean

        'We can only edit, open or close one file at once.
        bValidFile = (BatchView.GetSelectionCount = 1) And (BatchView.IsDocumentSelected Or BatchView.IsPageSelected)

        'Enable or disable "Open File" and "Open with...".
        utmFileLists.Tools("OpenFile").SharedProps.Enabled = bValidFile
        utmFileLists.Tools("OpenWithXDocBrowser").SharedProps.Enabled = bValidFile

        ' The checks run in a fixed order of folder, batch, document and page, so only one event
        ' is raised per change.
        If BatchView.IsFolderSelected Then
            RaiseEvent DocNodeCaretChangedToFolder(BatchView.XFolder)
        ElseIf BatchView.IsBatchSelected Then
            RaiseEvent DocNodeCaretChangedToFolder(BatchView.XRootFolder)
        ElseIf BatchView.IsDocumentSelected Then
            Dim oDocNode As CscDocNode = Nothing
            oDocNode = ConvertXDocInfo2DocNode(m_oProject, BatchView.XDocInfo)
            ' No event is raised when the document cannot be converted to a node.
            If Not oDocNode Is Nothing Then
                'raise document selected event
                Dim lDocIndex As Integer = BatchView.GetIndexOfObject(BatchView.XDocInfo, False)
                RaiseEvent DocNodeCaretChanged(lDocIndex, Me.BatchView.XRootFolder.GetTotalDocumentCount, oDocNode, SkipDocRefresh)

            End If
        ElseIf BatchView.IsPageSelected Then
            'should be same as document
            RaiseEvent DocNodePageCaretChanged(BatchView.PageIndex)
        End If
    End Sub

    Private Sub OnBVCreateDoc()
        BatchView.CreateDocument()
    End Sub

    Private Sub OnBVCreateFolder()
        BatchView.CreateFolder()
    End Sub

    Private Sub OnBVPaste()
        BatchView.Paste()
    End Sub

    Private Function GetSelectedDocumentsExtraction() As String()
        'returns the full pathes of all selected documents in the treegrid
        If Not Me.Tree_Extraction.SelCount > 0 Then
            ' Callers must handle Nothing when there is no selection.
            Return Nothing
        End If

        Dim lSelIndex As Integer

        Dim TreeIndex As Integer
        Dim NodeIndex As Integer
        Dim oSelectedNode As CscDocNode

        Dim SelectedDocs(Tree_Extraction.SelCount - 1) As String


        For lSelIndex = 0 To Me.Tree_Extraction.SelCount - 1
            'this is the actual index within the treegrid
            TreeIndex = Me.Tree_Extraction.get_ListSelection(lSelIndex)
            'this is the itemdata - the index of the associated doc in the CDoc
            NodeIndex = Me.Tree_Extraction.get_ItemData(TreeIndex)
            'this is the associated DocNode
            oSelectedNode = m_ExtractionTrainingFDS.RootDoc.Subnodes.ItemByIndex(NodeIndex)

            SelectedDocs(lSelIndex) = GetPathFromDocNode(oSelectedNode)

        Next lSelIndex

        Return SelectedDocs
    End Function

    Private Sub OnDeleteSelectedDocumentsExtraction()
        'Deletes all selected documents from the list, and disk drive
        'Also deletes the related XDCs, as well as removing the
        'xDocs from the Extraction Training Folder and the xDoc object

        Dim Documents() As String = Nothing 'The documents we wish to delete

        'First, get the selected documents
        Documents = GetSelectedDocumentsExtraction()
        If Documents Is Nothing Then Exit Sub

        InternalDeleteDocumentsExtraction(Documents)

        'reload the treegrid
        LoadExractionTrainingFolder(m_SelectedFolderName)
    End Sub

    Private Sub OnDeleteSelectedDocumentsNewSamples()
        'Deletes all selected documents from the list, disk drive 
        'Also deletes the related XDCs, as well as removing the
        'xDocs from the Extraction Training Folder and the xDoc object,
        'in a special case for NewSamples

        Dim Index As Integer       'Our index into the treegrid
        Dim TrainDoc As Mailroom.NewSamples.TrainDoc

        ' Walks backwards because RemoveItem shifts the rows after the removed one. A forward loop
        ' would skip rows.
        For Index = Tree_NewSamples.ListCount - 1 To 0 Step -1
            If Tree_NewSamples.get_Selected(Index) = True Then
                'This entry is selected, let's delete it.
                TrainDoc = m_oTrainDocs.Item(Tree_NewSamples.get_ItemData(Index))

                DeleteTrainDoc(TrainDoc)

                'Actually remove the item from the treegrid
                Tree_NewSamples.RemoveItem(Index)
            End If
        Next Index

    End Sub

    Private Sub OnDeleteAllDocumentsNewSamples()
        'DeletesALL documents from the list, disk drive 
        'Also deletes the related XDCs, as well as removing the
        'xDocs from the Extraction Training Folder and the xDoc object

        Dim Index As Integer       'Our index into the treegrid
        Dim TrainDoc As Mailroom.NewSamples.TrainDoc

        ' An empty list leaves nothing to delete.
        If Tree_NewSamples.ListCount = 0 Then
            Exit Sub
        End If

        'delete all documents
        For Index = Tree_NewSamples.ListCount - 1 To 0 Step -1
            'get the data related to that training doc 
            TrainDoc = m_oTrainDocs.Item(Tree_NewSamples.get_ItemData(Index))

            DeleteTrainDoc(TrainDoc)

            'Actually remove the item from the treegrid
            Tree_NewSamples.RemoveItem(Index)
        Next Index

    End Sub

    ''' <summary>
    ''' Errors on single files are swallowed, so one failed delete never stops the others.
    ''' TrainDoc.Delete runs even if files remain on disk.
    ''' </summary>
    Private Sub DeleteTrainDoc(ByVal TrainDoc As Mailroom.NewSamples.TrainDoc)
        'This will delete the referenced xDoc entirely, including all pages and XDC
        'file, and will properly update its treegrid list.
        Dim CDocIndex As Integer
        Dim xDoc As Galtarix.Cascade.XDoc.CscXDocument

        xDoc = New Galtarix.Cascade.XDoc.CscXDocument
        xDoc.Load(TrainDoc.XDCFilePath)

        For CDocIndex = 0 To xDoc.CDoc.SourceFiles.Count - 1
            'Visual clue this is going to happen, don't want to delete things we
            'don't mean to.
            Try
                ' Read-only documents first tell listeners to unload the PDF. The read-only
                ' attribute is then cleared, because File.Delete throws on read-only files.
                If xDoc.CDoc.ReadOnly Then
                    RaiseEvent UnloadPDF()
                    Dim oFiDelete As New System.IO.FileInfo(xDoc.CDoc.SourceFiles.ItemByIndex(CDocIndex).FileName)
                    If oFiDelete.IsReadOnly Then
                        oFiDelete.IsReadOnly = False
                    End If
                    oFiDelete = Nothing
                End If

                System.IO.File.Delete(xDoc.CDoc.SourceFiles.ItemByIndex(CDocIndex).FileName)
            Catch e As Exception
                'deletion failed
            End Try
        Next
        xDoc = Nothing

        'and also from disk
        Try
            System.IO.File.Delete(TrainDoc.XDCFilePath)
        Catch e As Exception
            'deletion failed
        End Try

        TrainDoc.Delete()

    End Sub

    Private Sub UnloadPDFs()
        RaiseEvent UnloadPDF()
    End Sub

    Private Sub OnDeleteAllDocumentsExtraction()
        'DeletesALL documents from the list, disk drive
        'Also deletes the related XDCs, as well as removing the
        'xDocs from the Extraction Training Folder and the xDoc object

        Dim Documents() As String
        Dim Index As Integer               'Our index into the treegrid
        Dim NodeIndex As Integer
        Dim oSelectedNode As CscDocNode

        'No documents to delete.
        If Tree_Extraction.ListCount = 0 Then Exit Sub

        'resize the list to prep it for document list
        ReDim Documents(Tree_Extraction.ListCount - 1)

        'Fill in our document list
        For Index = 0 To (Tree_Extraction.ListCount - 1)
            NodeIndex = Tree_Extraction.get_ItemData(Index)

            'this is the associated DocNode
            oSelectedNode = m_ExtractionTrainingFDS.RootDoc.Subnodes.ItemByIndex(NodeIndex)

            Documents(Index) = GetPathFromDocNode(oSelectedNode)
        Next Index

        InternalDeleteDocumentsExtraction(Documents)

        'reload the treegrid
        LoadExractionTrainingFolder(m_SelectedFolderName)
    End Sub

    Private Sub InternalDeleteDocumentsExtraction(ByVal Documents() As String)
        'deletes the given document array 

        Dim Index As Integer               'Our index into the treegrid
        Dim sDocument As String
        Dim oXDocument As Galtarix.Cascade.XDoc.CscXDocument
        Dim oFiDelete As System.IO.FileInfo 'to set a file to readwrite so that it can be deleted
        Dim e1 As Exception

        ' One Try covers the whole loop, so an error on one document stops the remaining ones.
        ' ExtractionSampleDocCountChanged is still raised afterwards.
        Try
            'Delete Documents from disk.
            For Index = 0 To Documents.GetLength(0) - 1
                sDocument = Documents(Index)
                'delete all underlying sourcs PDF or TIFF, all files.
                oXDocument = New Galtarix.Cascade.XDoc.CscXDocument
                oXDocument.Load(sDocument)

                If oXDocument.CDoc.ReadOnly Then
                    RaiseEvent UnloadPDF()

                    ' After UnloadPDF, pending finalizers are run so that objects released by the
                    ' viewer can close their file handles before the file is changed and deleted.
                    GC.Collect(1)
                    GC.WaitForPendingFinalizers()

                    oFiDelete = New System.IO.FileInfo(oXDocument.CDoc.SourceFiles.ItemByIndex(0).FileName)
                    If oFiDelete.IsReadOnly Then
                        oFiDelete.IsReadOnly = False
                    End If
                End If


                Galtarix.Locator.modExtrTrainSet.DeleteXDoc(oXDocument)

            Next Index
        Catch e1
            dlgErrorMessage.ShowErrorEx(e1, "", "", False)
        End Try

        ' Listeners are told to recount after any attempt, whether it succeeded fully or not.
        RaiseEvent ExtractionSampleDocCountChanged()
    End Sub


    Public Sub OnUpdateAfterDeletion(ByVal DocListIndex As Integer)
        'reload the treegrid and select the document at the former position
        LoadExractionTrainingFolder(m_SelectedFolderName)
        ' A former index that is past the end after reloading falls back to the last row. Example:
        ' with 5 rows, deleting row 4 leaves 4 rows. Index 4 is not less than 4, so row 3 is
        ' selected.
        If DocListIndex < Me.Tree_Extraction.ListCount Then
            Me.Tree_Extraction.set_Selected(0, False)
            Me.Tree_Extraction.set_Selected(DocListIndex, True)
            ' Calls the caret handler directly with the new index, so the same processing runs as
            ' for a caret move by the user.
            Me.Tree_Extraction_CaretChange(Me.Tree_Extraction, New Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(DocListIndex))
            Me.Tree_Extraction.ListIndex = DocListIndex
        ElseIf Me.Tree_Extraction.ListCount > 0 Then
            Me.Tree_Extraction.set_Selected(0, False)
            Me.Tree_Extraction.set_Selected(Me.Tree_Extraction.ListCount - 1, True)
            Me.Tree_Extraction_CaretChange(Me.Tree_Extraction, New Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(Me.Tree_Extraction.ListCount - 1))
            Me.Tree_Extraction.ListIndex = Me.Tree_Extraction.ListCount - 1
        End If
    End Sub


    Private Sub OnEditTrainingDocument(ByVal TreeIndex As Integer)
        ' Check if we make a Hybrid Edit
        If TreeIndex = -1 Then Exit Sub

        Dim DocWriteLock As Boolean
        Dim NodeIndex As Integer
        Dim EditResult As Galtarix.ProjectExtension.dlgEditDocument.EditResult

        If m_CurrentFileList = modMain.DocViewerSource.DocViewerFromExtrationTrainset Then
            'This is for ExtractionTrainingFolder
            DocWriteLock = Not m_oProject.ReadOnly
            NodeIndex = Me.Tree_Extraction.get_ItemData(TreeIndex)

            ' The handler fills EditResult through ByRef. Only a deleted document needs the list
            ' to be reloaded and a new row selected.
            RaiseEvent EditExtractionTrainingDocument(m_ExtractionTrainingFDS.RootDoc.Subnodes.ItemByIndex(NodeIndex), DocWriteLock, EditResult)

            Select Case EditResult
                Case Galtarix.ProjectExtension.dlgEditDocument.EditResult.Deleted
                    LoadExractionTrainingFolder(m_SelectedFolderName)
                    If Me.Tree_Extraction.ListCount = 0 Then
                        ' Nothing to select...

                    ElseIf NodeIndex < Me.Tree_Extraction.ListCount Then
                        Me.Tree_Extraction.set_Selected(0, False)
                        Me.Tree_Extraction.set_Selected(NodeIndex, True)
                        Me.Tree_Extraction_CaretChange(Me.Tree_Extraction, New Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(NodeIndex))
                        Me.Tree_Extraction.ListIndex = NodeIndex
                    Else
                        Me.Tree_Extraction.set_Selected(0, False)
                        Me.Tree_Extraction.set_Selected(Me.Tree_Extraction.ListCount - 1, True)
                        Me.Tree_Extraction_CaretChange(Me.Tree_Extraction, New Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(Me.Tree_Extraction.ListCount - 1))
                        Me.Tree_Extraction.ListIndex = Me.Tree_Extraction.ListCount - 1
                    End If

                Case Galtarix.ProjectExtension.dlgEditDocument.EditResult.Modified
            End Select
        ElseIf m_CurrentFileList = modMain.DocViewerSource.DocViewerFromMyNewSamples Then
            NodeIndex = Me.Tree_NewSamples.get_ItemData(TreeIndex)
            ' New samples are always opened without a write lock.
            RaiseEvent EditExtractionTrainingDocument(m_oTrainDocNodes.Item(NodeIndex), False, EditResult)
        End If
    End Sub
#End Region

End Class
