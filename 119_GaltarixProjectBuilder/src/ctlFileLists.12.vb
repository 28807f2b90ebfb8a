' Manages the training folders and document lists of a class inside a user control. It moves
' selected documents between classes or extraction folders, and it creates, renames, deletes,
' excludes and sets default training folders beneath the class's training directory. Folder
' commands share m_SelectedFolderName, where an empty name is the <Default> entry, and m_oClass,
' whose DefaultTrainingFolder they keep in step with folders renamed or deleted on disk. After
' each folder change InitialzeFolderList rebuilds the cmbFolders combo and may call
' LoadExractionTrainingFolder, which loads the folder's .xdc documents through a shared
' CscFileDocSet and passes the root node to FillExtractionTrainingList. Moving, creating,
' renaming, deleting and setting a default all refuse to run on a read-only project.
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Mailroom.Common
Imports Galtarix.Shared
Imports Galtarix.Locator
Imports Galtarix.ProjectExtension
Imports System.ComponentModel
Imports System.Text
Imports System.Collections.Generic
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports System.IO

Partial Friend Class ctlFileLists
    Inherits System.Windows.Forms.UserControl


    'Used to modify the StatusBarPanel 1 and 2 events will be raized by the parrent

    '*********************************************************************
    'Purpose: Moves the Documents from selected ViewOption
    '(becomes visible when the viewoption is definal class) to associated classes
    '
    'Inputs:  none
    'Outputs: none
    'Created:                       23-Apr-2007
    '*********************************************************************
    Private Sub OnMoveCurrentDocument()
        Dim oDlgMoveTrainingDoc As Galtarix.ProjectExtension.dlgMoveTrainingDoc
        Dim bResult As Boolean
        Dim SelectedDocuments() As String
        Dim DestinationClass As String
        Dim oSelectionClass As CscClass

        Dim DestinationFolder As String
        ' Both destinations start empty and are read only after the dialog returns True; the
        ' extraction case fills DestinationFolder, the other two cases fill DestinationClass.
        DestinationClass = ""
        DestinationFolder = ""
        ' The read-only check comes before any selection is read, so nothing is collected or shown
        ' on a protected project.
        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' Only the three sources below are handled; for any other m_CurrentFileList value the
        ' command does nothing.
        Select Case m_CurrentFileList
            Case DocViewerSource.DocViewerFromExtrationTrainset
                SelectedDocuments = GetSelectedDocumentsExtraction()
                ' Nothing means no row is selected, so the dialog is never shown.
                If SelectedDocuments Is Nothing Then Exit Sub
                oDlgMoveTrainingDoc = New Galtarix.ProjectExtension.dlgMoveTrainingDoc
                ' The dialog is given the <Default> folder path and the current folder name; the
                ' chosen DestinationFolder is a folder name that GetFullFolderPath turns into the
                ' target path before the move.
                bResult = oDlgMoveTrainingDoc.DisplayMoveDialog(GetFullFolderPath(""), Me, m_SelectedFolderName, DestinationFolder)
                ' The dialog is disposed before its result is checked, so it is released when the
                ' user cancels as well.
                oDlgMoveTrainingDoc.Dispose()
                oDlgMoveTrainingDoc = Nothing
                If Not bResult Then Exit Sub
                MoveSelectedDocumentsExtraction(SelectedDocuments, GetFullFolderPath(DestinationFolder))
                ' The current folder is reloaded so that the moved documents disappear from the
                ' list.
                LoadExractionTrainingFolder(m_SelectedFolderName)

            Case DocViewerSource.DocViewerFromTrainset
                SelectedDocuments = GetSelectedDocumentsTrainingSet()
                If SelectedDocuments Is Nothing Then Exit Sub
                oDlgMoveTrainingDoc = New Galtarix.ProjectExtension.dlgMoveTrainingDoc
                bResult = oDlgMoveTrainingDoc.DisplayMoveDialog(m_oClass.Name, Me, m_oProject, DestinationClass)
                oDlgMoveTrainingDoc.Dispose()
                oDlgMoveTrainingDoc = Nothing
                If Not bResult Then Exit Sub
                MoveSelectedDocumentsTrainingSet(SelectedDocuments, DestinationClass)
                ' The trainset list is redrawn for the current class and its new row count is
                ' reported to the parent.
                DisplayLearnsetDocs(m_oClass.ClassID, 0)
                RaiseEvent LearnSetChanged(Me.Tree_Trainset.ListCount)

            Case DocViewerSource.DocViewerFromSelection
                SelectedDocuments = GetSelectedDocumentsSelection()
                If SelectedDocuments Is Nothing Then Exit Sub
                ' The selection keeps its own source class id, and that class is used here instead
                ' of m_oClass.
                oSelectionClass = m_oProject.ClassByID(Me.m_SelectionSourceClassId)
                oDlgMoveTrainingDoc = New Galtarix.ProjectExtension.dlgMoveTrainingDoc
                bResult = oDlgMoveTrainingDoc.DisplayMoveDialog(oSelectionClass.Name, Me, m_oProject, DestinationClass)
                oDlgMoveTrainingDoc.Dispose()
                oDlgMoveTrainingDoc = Nothing
                If Not bResult Then Exit Sub
                MoveSelectedDocumentsSelection(SelectedDocuments, DestinationClass)
                ' After the move the documents are dropped from the selection view itself.
                RemoveSelectedDocumentsFromSelection()

        End Select

    End Sub

    '*********************************************************************
    'Purpose: Removes documents which are selected in selection from 
    '               view selection
    'Inputs:  none
    'Outputs: none
    'Created:                       14-Jul-2009
    '*********************************************************************
    Private Sub RemoveSelectedDocumentsFromSelection()
        Dim lSelected As Integer
        Dim lCount As Integer = 0
        Dim lIndex As Integer

        lSelected = UBound(Me.m_SelNodeList) + 1 - Me.Tree_Selection.SelCount
        ' The array has one slot per unselected node. With 5 nodes and 2 selected, UBound is 4,
        ' the bound is 4 - 2 = 2, and the array holds 3 entries.
        Dim cDocsRemaining(UBound(Me.m_SelNodeList) - Me.Tree_Selection.SelCount) As Galtarix.Cascade.Project.ICscDocNode
        ' Unselected rows are copied in list order, so the kept nodes keep their relative order;
        ' the row index is used directly as the index into m_SelNodeList.
        For lIndex = 0 To Me.Tree_Selection.ListCount - 1
            If Not Me.Tree_Selection.Selected(lIndex) Then
                cDocsRemaining(lCount) = Me.m_SelNodeList(lIndex)
                lCount = lCount + 1
            End If
        Next

        ' The selection is rebuilt from the remaining nodes with the same training-set flag,
        ' source class and view index, and then the source class's learnset is reported as
        ' modified.
        CopySelNodes(cDocsRemaining, Me.m_bSelectionIsTrainingSet, Me.m_SelectionSourceClassId, Me.m_SelectedSelectedViewIndex)
        RaiseEvent LearnSetModified(Me.m_SelectionSourceClassId)

    End Sub

    '*********************************************************************
    'Purpose: Gets the selected documents in training set
    '           
    'Inputs:  none
    'Outputs: array of selected documents (includepath)
    'Created:                       11-Jun-2010
    '*********************************************************************
    Private Function GetSelectedDocumentsTrainingSet() As String()
        Dim index As Integer
        Dim SelectedIndex As Integer
        ' Returning Nothing instead of an empty array is what the callers test to abort the move.
        If Me.Tree_Trainset.SelCount <= 0 Then Return Nothing
        Dim returnvalue(Me.Tree_Trainset.SelCount - 1) As String

        For index = 0 To Me.Tree_Trainset.SelCount - 1
            ' ListSelection maps the n-th selected entry to its row index; with rows 2 and 5
            ' selected, index 1 yields 5.
            SelectedIndex = Me.Tree_Trainset.ListSelection(index)
            returnvalue(index) = GetTrainsetSelectedPath(SelectedIndex)
        Next
        Return returnvalue
    End Function

    '*********************************************************************
    'Purpose: Gets the selected documents in selection
    '           
    'Inputs:  none
    'Outputs: array of selected documents (includepath)
    'Created:                       11-Jun-2010
    '*********************************************************************
    Private Function GetSelectedDocumentsSelection() As String()
        Dim index As Integer
        Dim ItemDataIndex As Integer
        Dim strPath As String
        If Me.Tree_Selection.SelCount <= 0 Then Return Nothing
        Dim returnvalue(Me.Tree_Selection.SelCount - 1) As String
        For index = 0 To Me.Tree_Selection.SelCount - 1
            ItemDataIndex = Me.Tree_Selection.ListSelection(index)
            ' Here the row's ItemData, not the row index, is the position in m_SelNodeList, and
            ' the path is resolved from that node.
            strPath = GetPathFromDocNode(Me.m_SelNodeList(Me.Tree_Selection.ItemData(ItemDataIndex)))
            returnvalue(index) = strPath
        Next
        Return returnvalue
    End Function

    '*********************************************************************
    'Purpose: Moves the selected documents in selection to the selected TargetClass
    'Inputs:  Selected Documents with includepath
    'Outputs: none
    'Created:                       14-Jul-2009
    '*********************************************************************
    Private Sub MoveSelectedDocumentsSelection(ByVal Documents() As String, ByVal TargetClass As String)
        Dim blnCopy As Boolean
        Dim Files As Collection
        Dim lCount As Integer
        Dim oViewOptions As clsViewOptions
        Dim SourceClass As CscClass


        ' A negative view index means no view is selected, so nothing is moved.
        If Me.m_SelectedSelectedViewIndex < 0 Then
            Exit Sub
        End If
        oViewOptions = DirectCast(Me.m_ViewOptions(Me.m_SelectedSelectedViewIndex), clsViewOptions)
        ' A view that shares its learnset with another view is followed along LearnsetSharedView
        ' until a view that manages its own learnset is reached; that view's mode and learnset are
        ' used below. Application.DoEvents lets pending window messages run during the walk.
        If oViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView Then
            Do
                oViewOptions = DirectCast(Me.m_ViewOptions(oViewOptions.LearnsetSharedView), clsViewOptions)
                Application.DoEvents()
            Loop Until oViewOptions.LearnsetManagement <> clsViewOptions.eLSManagement.eLSMShareWithExView
        End If

        ' Copy mode passes True to DeleteFileFromLearnset and reference mode passes False; any
        ' other mode leaves the default False.
        Select Case oViewOptions.LearnsetManagement
            Case clsViewOptions.eLSManagement.eLSMCopy
                blnCopy = True
            Case clsViewOptions.eLSManagement.eLSMReference
                blnCopy = False
        End Select

        ' AddFilenamesToTrainingSet takes a Visual Basic Collection, so the paths are copied into
        ' one in array order.
        Files = New Collection
        For lCount = 0 To Documents.GetLength(0) - 1
            Files.Add(Documents(lCount))
        Next

        ' Documents are added to the target class before they are removed from the source
        ' learnset, so each path still refers to its document while it is being added.
        AddFilenamesToTrainingSet(Files, m_oProject.ClassByName(TargetClass))
        ' The source class is looked up from the id stored with the selection.
        SourceClass = m_oProject.ClassByID(Me.m_SelectionSourceClassId)
        For lCount = 0 To Documents.GetLength(0) - 1
            DeleteFileFromLearnset(Documents(lCount), SourceClass, oViewOptions.Learnset.RootDoc, blnCopy)
        Next
    End Sub

    '*********************************************************************
    'Purpose: Moves the selected documents in training set to the selected TargetClass
    'Inputs:  Selected Documents with includepath
    'Outputs: none
    'Created:                       14-Jul-2009
    '*********************************************************************
    Private Sub MoveSelectedDocumentsTrainingSet(ByVal Documents() As String, ByVal TargetClass As String)
        Dim blnCopy As Boolean
        Dim Files As Collection
        Dim lCount As Integer
        Dim oViewOptions As clsViewOptions


        ' GetViewOpts supplies the options of the current view; without them nothing is moved.
        oViewOptions = GetViewOpts()
        If oViewOptions Is Nothing Then Exit Sub
        ' The same shared-learnset chain is followed as in the selection move, ending at the view
        ' that owns the learnset.
        If oViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView Then
            Do
                oViewOptions = DirectCast(Me.m_ViewOptions(oViewOptions.LearnsetSharedView), clsViewOptions)
                Application.DoEvents()
            Loop Until oViewOptions.LearnsetManagement <> clsViewOptions.eLSManagement.eLSMShareWithExView
        End If

        Select Case oViewOptions.LearnsetManagement
            Case clsViewOptions.eLSManagement.eLSMCopy
                blnCopy = True
            Case clsViewOptions.eLSManagement.eLSMReference
                blnCopy = False
        End Select

        Files = New Collection
        For lCount = 0 To Documents.GetLength(0) - 1
            Files.Add(Documents(lCount))
        Next

        ' The source here is m_oClass, the class whose trainset is shown; the caller redraws the
        ' list afterwards.
        AddFilenamesToTrainingSet(Files, m_oProject.ClassByName(TargetClass))
        For lCount = 0 To Documents.GetLength(0) - 1
            DeleteFileFromLearnset(Documents(lCount), m_oClass, oViewOptions.Learnset.RootDoc, blnCopy)
        Next

    End Sub

    '*********************************************************************
    'Purpose: Moves the selected documents in extraction to the selected Folder
    'Inputs:  Selected Documents with includepath
    'Outputs: none
    'Created:                       14-Jun-2010
    '*********************************************************************
    Private Sub MoveSelectedDocumentsExtraction(ByVal Documents() As String, ByVal TargetPath As String)
        Dim lCount As Integer
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim XDocFilename As String
        ' One Try covers the whole loop. The first failing document stops the rest, while
        ' documents already copied and deleted stay moved.
        Try
            For lCount = 0 To Documents.GetLength(0) - 1
                XDocFilename = Documents(lCount)
                ' Each document is loaded, copied into the target folder and only then deleted, so
                ' a copy that throws leaves that source document in place.
                oXDoc = New Galtarix.Cascade.XDoc.CscXDocument
                oXDoc.Load(XDocFilename)
                CopyXDocToFolder(oXDoc, TargetPath)
                DeleteXDoc(oXDoc)
            Next
        Catch ex As System.Exception
            dlgErrorMessage.ShowErrorEx(ex)
        End Try

    End Sub

    '*********************************************************************
    'Purpose: Deletes the selected training folder
    'Inputs:  none
    'Outputs: none
    'Created:                       16-Aug-2007
    '*********************************************************************
    Public Sub OnDeleteTrainingFolder()
        Dim Message As String
        Dim FullPath As String
        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Return
        End If

        ' An empty name is the <Default> root, which this command never deletes.
        If m_SelectedFolderName = "" Then Exit Sub

        Message = String.Format(m_oResMgr.GetString("WarningDeleteTrainingFolder"), m_SelectedFolderName)
        ' The question defaults to No (Button2), so pressing Enter keeps the folder.
        If MessageBox.Show(Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return
        ' The class default is cleared before the delete is attempted, so it stays cleared even if
        ' the delete then fails.
        If IsTrainFolderDefault(m_SelectedFolderName) Then
            m_oClass.DefaultTrainingFolder = ""
        End If

        FullPath = GetFullFolderPath(m_SelectedFolderName)
        Try
            ' The recursive delete removes the folder together with all its documents and
            ' subfolders.
            System.IO.Directory.Delete(FullPath, True)
        Catch ex As System.Exception
            Message = String.Format(m_oResMgr.GetString("ErrorFailedDeleteTrainingFolder"), FullPath, ex.Message)
            MessageBox.Show(Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' The list is rebuilt with documents reloaded, starting at the <Default> entry, whether or
        ' not the delete succeeded.
        InitialzeFolderList(True, "")

    End Sub

    '*********************************************************************
    'Purpose: Sets the selected training folder as class default folder
    'Inputs:  none
    'Outputs: none
    'Created:                       16-Aug-2007
    '*********************************************************************
    Private Sub OnSetAsDefault()
        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' ClassID 0 is treated as no real class, as in the folder list code.
        If m_oClass Is Nothing OrElse m_oClass.ClassID = 0 Then Exit Sub

        ' When <Default> is selected an empty name is stored, which makes the class root the
        ' default again.
        m_oClass.DefaultTrainingFolder = m_SelectedFolderName
        RaiseEvent ProjectChanged()
        ' Documents are not reloaded because only the default marking changed; the rebuild redraws
        ' the folder icons.
        InitialzeFolderList(False, m_SelectedFolderName)
        EnableTools()

    End Sub

    '*********************************************************************
    'Purpose: Toggles the exlusion state of a folder for training
    'Inputs:  bExclude: true if folder should be excluded from training
    'Outputs: none
    'Created:                       21-Jul-2008
    '*********************************************************************
    Private Sub OnExcludeFolder(ByVal bExclude As Boolean)

        Try
            Dim FolderPath As String
            FolderPath = GetFullFolderPath(m_SelectedFolderName)
            ' The folder is created first so that the marker file can be written even when the
            ' folder does not exist on disk yet.
            If Not Directory.Exists(FolderPath) Then Galtarix.Locator.modFiles.CreatePathRecursive(FolderPath)
            ' Exclusion is kept as the empty file TrainingExclude.lck inside the folder. Creating
            ' the file excludes the folder and deleting it includes the folder again.
            Dim ExcludeFilePath As String = FolderPath & "\TrainingExclude.lck"
            If bExclude Then
                Dim sw As StreamWriter = File.CreateText(ExcludeFilePath)
                sw.Close()
                sw = Nothing
            Else
                ' File.Delete does not fail when the marker is already absent, so including a
                ' folder twice is harmless.
                File.Delete(ExcludeFilePath)
            End If

            ' The rebuild runs without reloading documents and updates the folder icons to the new
            ' state.
            InitialzeFolderList(False, Me.m_SelectedFolderName)
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex)
        End Try

    End Sub

    '*********************************************************************
    'Purpose: Renames the selected training folder 
    'Inputs:  none
    'Outputs: none
    'Created:                       16-Aug-2007
    '*********************************************************************
    Private Sub OnRenameTrainingFolder()
        Dim NewFolderName As String
        Dim OldPath As String
        Dim NewPath As String

        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If
        ' The <Default> root has no name and cannot be renamed.
        If Len(m_SelectedFolderName) = 0 Then Exit Sub


        NewFolderName = InputDialog.InputBox(m_oResMgr.GetString("Please enter a new folder name"), m_oResMgr.GetString("New Folder"), m_SelectedFolderName)
        ' An empty input or an unchanged name ends the command without a message.
        If Len(NewFolderName) = 0 OrElse NewFolderName = m_SelectedFolderName Then Exit Sub
        If Not IsValidFolderName(NewFolderName) Then
            MsgBox(m_oResMgr.GetString("InvalidFolderName"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' An existing target name is refused before Directory.Move is attempted.
        If TrainingFolderExists(NewFolderName) Then
            MsgBox(m_oResMgr.GetString("FolderAlreadyExists"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        OldPath = GetFullFolderPath(m_SelectedFolderName)
        NewPath = GetFullFolderPath(NewFolderName)
        Try
            ' If the move fails, the command stops before touching the default folder setting.
            IO.Directory.Move(OldPath, NewPath)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Exit Sub
        End Try

        ' The comparison ignores case, so the default follows the renamed folder even when the
        ' stored name differs only in case.
        If IsTrainFolderDefault(m_SelectedFolderName) Then
            m_oClass.DefaultTrainingFolder = NewFolderName
            RaiseEvent ProjectChanged()
        End If
        ' The list is rebuilt with documents reloaded and the renamed folder selected.
        InitialzeFolderList(True, NewFolderName)

    End Sub

    '*********************************************************************
    'Purpose: Creates a new training folder
    'Inputs:  none
    'Outputs: none
    'Created:                       16-Aug-2007
    '*********************************************************************
    Private Sub OnNewTrainingFolder()
        Dim NewFolderName As String
        Dim NewPath As String
        Dim DefFolderName As String

        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' The suggested name is one that is not yet used on disk.
        DefFolderName = GetDefaultFolderName()
        NewFolderName = InputDialog.InputBox(m_oResMgr.GetString("Please enter a new folder name"), m_oResMgr.GetString("New Folder"), DefFolderName)
        If Len(NewFolderName) = 0 Then Exit Sub
        If Not IsValidFolderName(NewFolderName) Then
            MsgBox(m_oResMgr.GetString("InvalidFolderName"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
        ElseIf TrainingFolderExists(NewFolderName) Then
            MsgBox(m_oResMgr.GetString("FolderAlreadyExists"), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
        Else
            NewPath = GetFullFolderPath(NewFolderName)
            Try
                Galtarix.Locator.modFiles.CreatePathRecursive(NewPath)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
            End Try
            ' The list is rebuilt and the new name selected even when creating the folder failed.
            InitialzeFolderList(True, NewFolderName)
        End If

    End Sub

    '*********************************************************************
    'Purpose: Builds a default folder name which is not already used
    'Inputs:  none
    'Outputs: The Default Folder name which is not already used
    'Created:                       25-Sep-2008
    '*********************************************************************
    Private Function GetDefaultFolderName() As String
        Dim FolderName As String
        Dim FolderNameBase As String
        Dim ind As Integer


        FolderNameBase = m_oResMgr.GetString("DefFolderName")
        ind = 0
        FolderName = FolderNameBase
        ' Numbers are appended until a name is free. If the resource text were Set and both Set
        ' and Set1 exist, the loop tries Set1 and then Set2 and returns Set2.
        Do While TrainingFolderExists(FolderName)
            ind = ind + 1
            FolderName = FolderNameBase & ind.ToString
        Loop
        Return FolderName
    End Function

    '*********************************************************************
    'Purpose: Checks whether the given training folder name  exists for the current class
    'Inputs:  The folder name to check
    'Outputs: Boolean (true if folder exists, false otherwise)
    'Created:                       20-Aug-2007
    '*********************************************************************
    Private Function TrainingFolderExists(ByVal FolderName As String) As Boolean
        Dim TrainingFolder As String

        ' Existence is checked on disk only; an empty name checks the path that GetFullFolderPath
        ' builds for the <Default> entry.
        TrainingFolder = GetFullFolderPath(FolderName)

        Return IO.Directory.Exists(TrainingFolder)

    End Function

    '*********************************************************************
    'Purpose: Clears the extraction training set and the training treegrid
    'Inputs:  none
    'Outputs: none
    'Created:                       20-Aug-2007
    '*********************************************************************
    Private Sub ClearExtractionTrainset()
        Me.Tree_Extraction.Clear()

        ' The header is changed only when the extraction list is the one currently shown.
        If Me.FileListSource = DocViewerSource.DocViewerFromExtrationTrainset Then
            SetHeaderText(m_oResMgr.GetString("Training Set Extr"), m_oResMgr.GetString("NoClassSelected"))
        End If

    End Sub

    '*********************************************************************
    'Purpose: Evaluates whether a given folder name is valid
    'Inputs:  The folder name to check
    'Outputs: Boolean (true if valid folder name, false otherwise)
    'Created:                       06-July-2009
    '*********************************************************************
    Private Function IsValidFolderName(ByVal FolderName As String) As Boolean
        ' Only these nine characters are rejected. An empty name passes, so callers test the
        ' length first.
        Const InvalidCharacters As String = "\/:*?""<>|"
        Dim invchars() As Char
        invchars = InvalidCharacters.ToCharArray()
        If FolderName.IndexOfAny(invchars) = -1 Then
            Return True
        Else
            Return False
        End If

    End Function

    '*********************************************************************
    'Purpose: returns the full path for the given training folder name
    '               based on the values provided
    'Inputs:  none
    'Outputs: the full training folder path
    'Created:                       21-Aug-2007
    '*********************************************************************
    Private Function GetFullFolderPath(ByVal FolderName As String) As String

        ' The result depends on the current project and class, so the same name maps to a
        ' different folder once the class changes.
        Return GetExtractionTrainingPath(m_oProject, m_oClass, FolderName)

    End Function

    '*********************************************************************
    'Purpose: returns the folder icon depending on the two given flags
    'Inputs:  
    'Outputs: ImageList index of the icon to be placed in the tool combo
    '               box combo list
    'Created:                       13-Jan-2010
    '*********************************************************************
    Private Function GetFolderIcon(ByVal bExcluded As Boolean, ByVal bDefault As Boolean) As eFolderIcon

        ' The two flags select one of four icons; for example, excluded and default together give
        ' FolderIconExcludedDefault.
        If Not bExcluded Then
            If Not bDefault Then ' Normal
                Return eFolderIcon.FolderIconNormal
            Else ' Default
                Return eFolderIcon.FolderIconDefault
            End If
        Else
            If Not bDefault Then ' Excluded
                Return eFolderIcon.FolderIconExcluded
            Else ' default Excluded
                Return eFolderIcon.FolderIconExcludedDefault
            End If
        End If

    End Function

    '*********************************************************************
    'Purpose: Check if the Given folder is the classes default folder
    'Inputs:  string Foldername
    'Outputs: boolean status (True if given folder is selected as default otherwise false)
    'Created:                       28-Sep-2007
    '*********************************************************************
    Private Function IsTrainFolderDefault(ByVal FolderName As String) As Boolean
        ' With no class set, every folder counts as the default.
        If m_oClass Is Nothing Then Return True
        ' Folder names within CB.NET's table directory are case sensitive while name returned from Cascade.Class object can have upper and lower cases
        Return (String.Compare(FolderName, m_oClass.DefaultTrainingFolder, True) = 0)

    End Function


    '*********************************************************************
    'Purpose: loads the selected training folder
    'Inputs:  bReloadDocs: boolean if the docs should be reloaded, startfolder the folder to load initial
    'Outputs: none
    'Created:                       16-Aug-2007
    '*********************************************************************
    Private Sub InitialzeFolderList(ByVal bReloadDocs As Boolean, ByVal StartFolder As String)
        Dim FolderCombo As Infragistics.Win.UltraWinToolbars.ComboBoxTool
        Dim ValueListItem As ValueListItem
        Dim FullFolderPath As String
        Dim ClassTrainset As DirectoryInfo
        Dim subdir As DirectoryInfo
        Dim Subdirs() As DirectoryInfo
        Dim Bold As Boolean
        Dim Excluded As Boolean

        ' The combo and the selected name are reset first, so every early exit leaves no folder
        ' selected.
        FolderCombo = DirectCast(utmFileLists.Tools("cmbFolders"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
        FolderCombo.ValueList.ValueListItems.Clear()
        m_SelectedFolderName = ""

        ' Without a real class the extraction trainset object is cleared and no folders are
        ' listed.
        If m_oClass Is Nothing OrElse m_oClass.ClassID = 0 Then
            ClearExtractionTrainsetObject()
            Exit Sub
        End If

        Dim ClassDefaultTrainFolder As String = m_oClass.DefaultTrainingFolder
        ' A default folder that no longer exists on disk falls back to the class root, both here
        ' and on the class.
        If Len(ClassDefaultTrainFolder) > 0 AndAlso Not TrainingFolderExists(ClassDefaultTrainFolder) Then
            ClassDefaultTrainFolder = ""
            m_oClass.DefaultTrainingFolder = ""
        End If

        Dim ProjectFileInfo As FileInfo
        Dim ProjectPath As String
        ProjectFileInfo = New FileInfo(m_oProject.FileName)
        ProjectPath = ProjectFileInfo.DirectoryName
        ' The class root lies under Training in the directory of the project file, named by
        ' GetValidFolderName from the class name.
        FullFolderPath = ProjectPath & "\Training\" & GetValidFolderName(m_oClass.Name)
        ValueListItem = New ValueListItem
        Excluded = IsTrainFolderExcluded(FullFolderPath)
        ' The <Default> item is drawn as the default when the class has no default subfolder.
        If ClassDefaultTrainFolder = "" Then
            Bold = True
        Else
            Bold = False
        End If
        ValueListItem.Appearance.Image = GetFolderIcon(Excluded, Bold)
        ' The DataValue "" is how the root is passed on to LoadExractionTrainingFolder and
        ' GetFullFolderPath.
        ValueListItem.DataValue = ""
        ValueListItem.DisplayText = m_oResMgr.GetString("<Default>")
        FolderCombo.ValueList.ValueListItems.Add(ValueListItem)

        ClassTrainset = New DirectoryInfo(FullFolderPath)

        ' If the root folder is missing, only the <Default> item remains, the tree is emptied and
        ' the loaded flag is not set.
        If Not ClassTrainset.Exists Then
            Tree_Extraction.Clear()
            Exit Sub
        End If

        ' Only direct subfolders are listed, and each folder's name serves as both its DataValue
        ' and its text.
        Subdirs = ClassTrainset.GetDirectories()
        For Each subdir In Subdirs
            ValueListItem = New ValueListItem
            Excluded = IsTrainFolderExcluded(subdir.FullName)
            Bold = IsTrainFolderDefault(subdir.Name)
            ValueListItem.Appearance.Image = GetFolderIcon(Excluded, Bold)
            ValueListItem.DataValue = subdir.Name
            ValueListItem.DisplayText = subdir.Name
            FolderCombo.ValueList.ValueListItems.Add(ValueListItem)
        Next

        ' StartFolder is selected in the combo, loaded if requested, and stored last as the
        ' selected folder name.
        FolderCombo.Value = StartFolder
        If bReloadDocs Then LoadExractionTrainingFolder(StartFolder)
        Me.m_bExtractionTrainingsetLoaded = True
        m_SelectedFolderName = StartFolder
    End Sub

    '*********************************************************************
    'Purpose: loads the given training folder
    'Inputs:  Foldername
    'Outputs: none
    'Created:                       16-Aug-2007
    '*********************************************************************
    Public Sub LoadExractionTrainingFolder(ByVal FolderName As String)
        Dim bEnableRenameDelete As Boolean
        Dim ExcludeFolderTool As Infragistics.Win.UltraWinToolbars.StateButtonTool
        Dim RootNode As CscDocNode
        Dim TrainsetFolder As String = ""

        Try

            ' One CscFileDocSet is created on first use and reused for every folder.
            If Me.m_ExtractionTrainingFDS Is Nothing Then Me.m_ExtractionTrainingFDS = New CscFileDocSet
            If m_oClass Is Nothing OrElse m_oClass.ClassID = 0 Then Exit Sub
            TrainsetFolder = GetFullFolderPath(FolderName)
            ' Only the .xdc files directly in this folder, not in its subfolders, are loaded as
            ' XDoc nodes. A missing folder just empties the tree.
            If System.IO.Directory.Exists(TrainsetFolder) Then
                m_ExtractionTrainingFDS.SetPathInfo(TrainsetFolder, "xdc")
                m_ExtractionTrainingFDS.Recursive = False
                m_ExtractionTrainingFDS.LoadDocumentTree("XDoc")
                RootNode = m_ExtractionTrainingFDS.RootDoc
                FillExtractionTrainingList(RootNode, TrainsetFolder)
            Else
                Tree_Extraction.Clear()
            End If

            ' An empty class name and an empty status text are sent to the parent.
            RaiseEvent DisplayClassName("", 0)
            RaiseEvent UpdateStatusBarPanel2("")

        Catch ex As Exception
            ' The cursor is reset here because an exception skips the reset at the end of
            ' FillExtractionTrainingList.
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex)
        End Try
        ' The folder name is stored even when loading failed.
        Me.m_SelectedFolderName = FolderName

        ' Rename and Delete are enabled only for named subfolders, never for <Default>.
        If Len(Me.m_SelectedFolderName) = 0 Then
            bEnableRenameDelete = False
        Else
            bEnableRenameDelete = True
        End If

        Me.utmFileLists.Tools("RenameFolder").SharedProps.Enabled = bEnableRenameDelete
        Me.utmFileLists.Tools("DeleteTrainingFolder").SharedProps.Enabled = bEnableRenameDelete

        ExcludeFolderTool = DirectCast(utmFileLists.Tools("ExcludeFolderFromTraining"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
        ' m_bSkipExcludeFolderEvent is True only while Checked is set from code here.
        Me.m_bSkipExcludeFolderEvent = True
        If IsTrainFolderExcluded(TrainsetFolder) Then
            ExcludeFolderTool.Checked = True
        Else
            ExcludeFolderTool.Checked = False
        End If
        Me.m_bSkipExcludeFolderEvent = False

        ' Tool states are refreshed last, after the selected folder and its exclusion state are
        ' known.
        EnableTools()
    End Sub

    '*********************************************************************
    'Purpose: Fills the extraction trainingset list for training the actual class.
    '               The index of the document node is given in the item data of the tree grid
    'Inputs:  RootNode document set which should be displayed in the extraction trainingset tree
    '               Basepath of the extraction trainingset
    'Outputs: none
    'Created:                       19-Feb-2007
    '*********************************************************************
    Private Sub FillExtractionTrainingList(ByVal RootNode As CscDocNode, ByVal BasePath As String)
        Dim lCount As Integer
        Dim oNodeXDoc As CscXDocNode
        Dim oXDocNode As CscDocNode
        Dim FileName As String
        Dim FilenameWithoutPath As String
        Dim oFileInfoXDoc As FileInfo
        Dim lRowIndex As Integer
        Dim oFileInfoError As FileInfo
        Dim FilenameXDoc As String
        Dim ErrorText As String
        Dim FoundRowIndex As Integer
        Dim xdcasefilename As String
        Dim foundIndex As Integer
        Dim oFileInfoConflictXML As FileInfo
        Dim KbConflictList As KBConflictList
        Dim ConflictText As String
        Dim SeparateTooltipText As String
        Dim lItemData As Integer   'Itemdata in treegridrow pointing to Document node
        Dim items As List(Of Integer)
        Dim errorfiles() As FileInfo
        Dim xdcfiles() As FileInfo

        ' Rows and the conflict mapping are cleared first, so they never keep entries from a
        ' previous folder.
        Tree_Extraction.Clear()
        m_ConflictFileListMapping.Clear()

        If RootNode Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' BulkUpdate stays on while rows, error texts, conflicts and images are filled in.
        Tree_Extraction.BulkUpdate = True
        'First entries without problems
        For lCount = 0 To RootNode.Subnodes.Count - 1
            oXDocNode = RootNode.Subnodes.ItemByIndex(lCount)
            oNodeXDoc = oXDocNode.GetRepresentation("XDoc")
            ' Filling stops at the first node without an XDoc representation, so later nodes are
            ' not listed.
            If oNodeXDoc Is Nothing Then Exit For
            FileName = oNodeXDoc.FileName
            oNodeXDoc.DeleteFieldsOnLoad = False

            oFileInfoXDoc = New FileInfo(FileName)
            FilenameWithoutPath = oFileInfoXDoc.Name
            lRowIndex = Tree_Extraction.AddItem(FilenameWithoutPath)
            ' ItemData holds the node index lCount, ItemDataString the directory and ItemDataTag
            ' the full path; column 3 gets the last write time in the short "g" format.
            Tree_Extraction.ItemData(lRowIndex) = lCount
            Tree_Extraction.ItemDataString(lRowIndex) = oFileInfoXDoc.DirectoryName
            Me.Tree_Extraction.ItemDataTag(lRowIndex) = FileName
            Me.Tree_Extraction.CellPicture(lRowIndex, 0) = Me.picInvoice.Image
            Tree_Extraction.CellText(lRowIndex, 3) = oFileInfoXDoc.LastWriteTime.ToString("g")

        Next
        items = New List(Of Integer)

        Dim f As New System.IO.DirectoryInfo(BasePath)
        If f.Exists Then
            errorfiles = f.GetFiles("*.err")
            'Add Validation errors
            If errorfiles IsNot Nothing Then

                For Each oFileInfoError In errorfiles
                    ' Line breaks are replaced by three spaces so that the error fits in one cell.
                    ' Each .err file is matched to its row through the XDoc file name derived from
                    ' it.
                    ErrorText = Replace(GetValidationErrorInfo(oFileInfoError.FullName), vbCrLf, "   ")
                    FilenameXDoc = FileFunctions.GetXDocFilename(oFileInfoError.Name)
                    FoundRowIndex = Tree_Extraction.FindStringExact(0, 0, FilenameXDoc)
                    If FoundRowIndex >= 0 Then
                        Tree_Extraction.CellText(FoundRowIndex, COL_VALERROR) = ErrorText
                        items.Add(FoundRowIndex)
                    End If

                Next
            End If

            ' Add Conflicts 
            xdcfiles = f.GetFiles("*.conflict.xml")
            If xdcfiles IsNot Nothing Then
                For Each oFileInfoConflictXML In xdcfiles
                    ' A conflict file is matched by name, so inv01.conflict.xml is looked up as
                    ' the row inv01.xdc; a file without a matching row is skipped.
                    xdcasefilename = oFileInfoConflictXML.Name.Replace(".conflict.xml", ".xdc")
                    foundIndex = Tree_Extraction.FindStringExact(0, 0, xdcasefilename)
                    If foundIndex >= 0 Then
                        ' Conflict pro XDoc
                        KbConflictList = KBConflictList.Load(oFileInfoConflictXML.FullName)
                        ConflictText = ""
                        SeparateTooltipText = ""
                        BuildConflictText(KbConflictList, ConflictText, SeparateTooltipText)
                        Tree_Extraction.CellText(foundIndex, COL_CONFLICTS) = ConflictText
                        lItemData = Tree_Extraction.ItemData(foundIndex)
                        ' Separate tooltips are keyed by the document index taken from ItemData,
                        ' not by the row index.
                        Me.m_SeparateTooltips(lItemData) = SeparateTooltipText
                        ' items holds each row once, so a row with both an error and a conflict
                        ' has its image updated only once.
                        If Not items.Contains(foundIndex) Then items.Add(foundIndex)
                        ' The mapping pairs each conflict file's full path with its row index.
                        m_ConflictFileListMapping.Add(oFileInfoConflictXML.FullName, foundIndex)
                    End If
                Next
            End If
        End If
        ' The images are updated only after both the error texts and the conflict texts are in
        ' place.
        For Each lRowIndex In items
            UpdateExtractionTrainingListImage(lRowIndex)
        Next
        Tree_Extraction.MakeRowHeaderOptimal()
        Me.Tree_Extraction.MakeColumnOptimal(0)
        Me.Tree_Extraction.MakeColumnOptimal(4)

        ' BulkUpdate is turned off only after the rows and columns are sized, and then the grid is
        ' refreshed.
        Tree_Extraction.BulkUpdate = False
        Me.Tree_Extraction.Refresh()
        ' The first row is selected. The caret change handler is called only when the extraction
        ' list is the one currently shown.
        If Me.Tree_Extraction.ListCount > 0 Then
            Tree_Extraction.Selected(0) = True
            If m_CurrentFileList = DocViewerSource.DocViewerFromExtrationTrainset Then
                Tree_Extraction_CaretChange(Tree_Extraction, New Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(0))
            End If
        End If
        ' The cursor is reset on every path that reaches the end, including an empty folder.
        Me.Cursor = Cursors.Default

    End Sub

End Class
