' Builds and maintains the training-document lists: the extraction list's conflict column and
' status icon, the conflict-resolution workflow, and the new-samples list loaded from the database
' in the project's online-learning folder. Conflict data comes from "*.conflict.xml" files under
' the class's training folder. InitConflictList gathers those files, OnResolveConflicts shows them
' in a modal dialog, and OnConflictResolveChanged writes each status change back to disk and
' redraws the affected row. GetConflictInfo relies on m_FieldLocatorMapping, so
' InitFieldLocatorMapping must run for the current class before conflict text is built.
' New-samples code shares m_oNewSamplesDB, the generic and specific filter sets, m_oTrainDocs and
' m_oTrainDocNodes, which are rebuilt together before the tree is filled.
Option Strict Off
Option Explicit On

Imports Galtarix.Memphis.Viewer.AxViewerCtl
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Shared.VB

Imports Galtarix.Shared
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Locator

Imports System.Collections.Generic

Partial Friend Class ctlFileLists
	Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Chooses the row's icon from two cells. Error text adds 1 and conflict text adds 2, so the
    ''' sum picks the icon. For example, both cells non-empty gives 1 + 2 = 3, the combined icon;
    ''' both empty gives 0, the plain invoice icon.
    ''' </summary>
    Private Sub UpdateExtractionTrainingListImage(Idx As Integer)

        Dim sConflictText As String = Tree_Extraction.CellText(Idx, COL_CONFLICTS)
        Dim sErrorText As String = Tree_Extraction.CellText(Idx, COL_VALERROR)
        Dim nState As Integer = 0
        If String.IsNullOrEmpty(sErrorText) = False Then nState += 1
        If String.IsNullOrEmpty(sConflictText) = False Then nState += 2

        If nState = 1 Then
            Tree_Extraction.CellPicture(Idx, 0S) = picInvoiceError.Image
        ElseIf nState = 2 Then
            Tree_Extraction.CellPicture(Idx, 0S) = picInConflict.Image
        ElseIf nState = 3 Then
            Tree_Extraction.CellPicture(Idx, 0S) = picErrorAndInConflict.Image
        Else
            Tree_Extraction.CellPicture(Idx, 0S) = picInvoice.Image
        End If

    End Sub


    ''' <summary>
    ''' Turns a conflict list into display text and a tooltip by joining GetConflictInfo's two
    ''' arrays with ", ". For example, fields Total and Date give "Total, Date". If no fields are
    ''' found, both outputs are set to empty strings.
    ''' </summary>
    Private Sub BuildConflictText(ByVal Conflicts As KBConflictList, ByRef ConflictText As String, ByRef ConflictTooltip As String)

        Dim aFieldsArray() As String = Nothing
        Dim aTooltipsArray() As String = Nothing

        GetConflictInfo(Conflicts, aFieldsArray, aTooltipsArray)
        If (aFieldsArray.Length = 0) Then
            ConflictText = ""
            ConflictTooltip = ""
        Else
            ConflictText = String.Join(", ", aFieldsArray)
            ConflictTooltip = String.Join(", ", aTooltipsArray)
        End If

    End Sub


    ''' <summary>
    ''' The dialog's apply event reopens the list without reloading the database, and always with
    ''' the generic filter set.
    ''' </summary>
    Private Sub m_oDlgFilterOptions_OnApplyFilterOptions() Handles m_oDlgFilterOptions.OnApplyFilterOptions

        InternalOpenNewSamplesDir(False, False)

    End Sub


    ''' <summary>
    ''' Resets the view to generic samples before opening, so a later refresh also uses the generic
    ''' filter set. Tool states are refreshed even when the folder is missing.
    ''' </summary>
    Private Sub OnOpenGenericNewSamplesDir()

        m_bDisplaySpecificSamples = False
        If System.IO.Directory.Exists(m_oProject.OLPath) Then
            InternalOpenNewSamplesDir(False, False)
        End If
        EnableTools()

    End Sub


    ''' <summary>
    ''' Same as the generic variant, but OnRefreshNewSamples will then query with the specific
    ''' filter set.
    ''' </summary>
    Private Sub OnOpenSpecificNewSamplesDir()

        m_bDisplaySpecificSamples = True
        If System.IO.Directory.Exists(m_oProject.OLPath) Then
            InternalOpenNewSamplesDir(False, True)
        End If
        EnableTools()

    End Sub


    ''' <summary>
    ''' If the toggle is unchecked, the close action is not run here; the button is only set to
    ''' checked. OnCloseNewSamples runs directly only when the button is already checked.
    ''' </summary>
    Public Sub CloseNewSamples()

        Dim oCloseNS As StateButtonTool

        oCloseNS = utmFileLists.Tools.Item("Close New Samples")
        If oCloseNS.Checked = False Then
            oCloseNS.Checked = True
        Else
            OnCloseNewSamples()
        End If

    End Sub

    ''' <summary>
    ''' Returns to generic mode, closes the database if one exists, and empties the tree before
    ''' updating tools and the display.
    ''' </summary>
    Private Sub OnCloseNewSamples()

        m_bDisplaySpecificSamples = False
        If m_oNewSamplesDB IsNot Nothing Then
            m_oNewSamplesDB.Close()
        End If
        Tree_NewSamples.Clear()
        EnableTools()
        ShowNewSamples()

    End Sub

    ''' <summary>
    ''' Re-runs the database query with the filter set that matches m_bDisplaySpecificSamples. Each
    ''' XDC path is wrapped in an XDoc node, which is placed in a document node for the tree.
    ''' </summary>
    Private Sub OnRefreshNewSamples()

        Dim nTrainDocIdx As Integer
        Dim oCscDocNode As CscDocNode
        Dim oCscXDocNode As CscXDocNode
        Dim oTrainDoc As TrainDoc

        ' Returns when the database is closed, so the current list stays as it is.
        If m_oNewSamplesDB.IsOpen = False Then
            Exit Sub
        End If

        ' When no generic filter set exists, the earlier node list is kept and only re-inserted.
        If m_oFilterOptionsGeneric IsNot Nothing Then
            If m_bDisplaySpecificSamples = False Then
                m_oTrainDocs = m_oNewSamplesDB.GetTrainDocs(m_oFilterOptionsGeneric.GetAllActive())
            Else
                m_oTrainDocs = m_oNewSamplesDB.GetTrainDocs(m_oFilterOptionsSpecific.GetAllActive())
            End If

            m_oTrainDocNodes = New List(Of CscDocNode)
            For nTrainDocIdx = 0 To m_oTrainDocs.Count - 1
                oTrainDoc = m_oTrainDocs.Item(nTrainDocIdx)
                oCscXDocNode = New CscXDocNodeClass()
                oCscDocNode = New CscDocNodeClass()
                oCscXDocNode.SetFileName(oTrainDoc.XDCFilePath, CscXDocNodeFileType.CscXDocNodeFileTypeXDC)
                ' Fields already stored in the XDC file are not cleared when the file is loaded.
                oCscXDocNode.DeleteFieldsOnLoad = False
                oCscDocNode.Representations.Append(oCscXDocNode)
                m_oTrainDocNodes.Add(oCscDocNode)
            Next nTrainDocIdx
        End If

        InsertNewSampleFiles()

        ' Replays the caret-change handler for the current row so the selection-dependent display
        ' follows the refreshed list.
        If Tree_NewSamples.ListCount > 0 Then Tree_NewSamples_CaretChange(Nothing, New Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(Tree_NewSamples.ListIndex))
        EnableTools()

    End Sub

    ''' <summary>
    ''' Import is blocked for write-protected projects. Otherwise the modal import runs, then the
    ''' samples and folder list are reloaded. ProjectChanged is raised only if the dialog reports a
    ''' change.
    ''' </summary>
    Private Sub OnImportSpecificNewSamples()

        If m_oProject.ReadOnly Then
            MsgBox(m_oResMgr.GetString("Cannot perform, write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
        Else
            m_oDlgImport = New Galtarix.ProjectExtension.dlgImportSKB
            m_oDlgImport.InitForm(m_oProject, m_IOEM, m_oNewSamplesDB)
            m_oDlgImport.ShowDialog()
            OnRefreshNewSamples()
            ' Reloads the folder list with the folder that was selected before the import.
            InitialzeFolderList(False, m_SelectedFolderName)
            If m_oDlgImport.ProjectModified Then
                RaiseEvent ProjectChanged()
            End If
            m_oDlgImport.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Collects field-level conflicts either for the selected document's folder or, with bShowAll,
    ''' for the class folder and every direct subfolder. It then shows them in the resolve dialog.
    ''' If nothing is found, it explains why and may offer to search all folders by calling itself
    ''' with True.
    ''' </summary>
    Private Sub OnResolveConflicts(ByVal bShowAll As Boolean)

        ' Requires a project and a class with a non-zero ClassID.
        If m_oProject Is Nothing OrElse m_oClass Is Nothing OrElse m_oClass.ClassID = 0 Then Exit Sub

        Dim nSelectedDocNodes As Integer = Me.GetSelectedDocNodeCount

        ' With nothing selected in single mode, the user may switch to a full search. Cancel ends
        ' the call.
        If Not bShowAll AndAlso nSelectedDocNodes = 0 Then
            If MsgBox(m_oResMgr.GetString("NoConflictsFound_TryAll"), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, m_IOEM.MsgBoxTitle) = MsgBoxResult.Ok Then
                OnResolveConflicts(True)
            End If
        Else

            ' Create the progress dlg
            Dim dlgProgress As dlgSimpleProgress = New dlgSimpleProgress()
            pfrmMain.AddOwnedForm(dlgProgress)
            dlgProgress.Min = 0

            ' Create the resolve dlg
            Dim dlgResolve As dlgConflictResolution = New dlgConflictResolution()

            Dim selectedDocNode As CscDocNode

            Dim selectedFileName As String
            Dim selectedFile As System.IO.FileInfo = Nothing
            Dim selectedIndex As Integer

            Dim Conflicts As New List(Of FieldLevelConflict)
            Dim bResult As Boolean

            Dim bTableConflictsSkipped As Boolean
            Dim bVendorConflictsSkipped As Boolean

            ' Get the class' training set folder name
            Dim t3Folder As New System.IO.FileInfo(m_oProject.FileName)
            Dim sProjectFolder As String = t3Folder.DirectoryName
            ' The training folder is <project file directory>\Training\<valid class folder name>.
            ' If it does not exist, both dialogs are released and nothing happens.
            Dim sClassFolderName As String = sProjectFolder & "\Training\" & GetValidFolderName(m_oClass.Name)

            Dim classFolder As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(sClassFolderName)
            If Not classFolder.Exists Then
                pfrmMain.RemoveOwnedForm(dlgProgress)
                dlgProgress.Dispose()
                dlgResolve.Dispose()
                Exit Sub
            End If

            ' Only direct subfolders are listed; deeper levels are not searched.
            Dim aFolders() As System.IO.DirectoryInfo = classFolder.GetDirectories

            ' Collect all conflicts
            If bShowAll Then

                ' Collect top level conflicts
                selectedIndex = -1
                bTableConflictsSkipped = False
                bVendorConflictsSkipped = False
                ' InitConflictList reads only selectedFile.DirectoryName, so a made-up "dummy"
                ' file name lets it scan this folder. Because "dummy" minus its last three
                ' characters is "du", a conflict row is pre-selected only if a file is named
                ' "du.conflict.xml".
                selectedFileName = classFolder.FullName & "\dummy"
                selectedFile = New System.IO.FileInfo(selectedFileName)
                ' Multi mode keeps adding to the same list and skip flags across folders, and
                ' keeps the progress dialog visible between calls.
                bResult = InitConflictList(Conflicts, selectedFile, selectedIndex, bTableConflictsSkipped, bVendorConflictsSkipped, dlgProgress, True)

                If bResult Then
                    Dim oDir As System.IO.DirectoryInfo
                    For Each oDir In aFolders
                        selectedFileName = oDir.FullName & "\dummy"
                        selectedFile = New System.IO.FileInfo(selectedFileName)
                        bResult = InitConflictList(Conflicts, selectedFile, selectedIndex, bTableConflictsSkipped, bVendorConflictsSkipped, dlgProgress, True)
                        ' A cancel in any folder stops the scan of the remaining folders.
                        If Not bResult Then Exit For
                    Next
                End If

                dlgProgress.Hide()
            Else
                selectedIndex = -1
                bTableConflictsSkipped = False
                bVendorConflictsSkipped = False
                ' Single mode uses only the first selected document. Its folder is scanned, and
                ' its own conflict file sets the pre-selected index.
                selectedDocNode = Me.GetSelectedDocNodeByIndex(0)
                selectedFileName = Me.GetPathFromDocNode(selectedDocNode)
                selectedFile = New System.IO.FileInfo(selectedFileName)
                bResult = InitConflictList(Conflicts, selectedFile, selectedIndex, bTableConflictsSkipped, bVendorConflictsSkipped, dlgProgress, False)
            End If

            ' False means the user cancelled the progress dialog.
            If Not bResult Then
                pfrmMain.RemoveOwnedForm(dlgProgress)
                dlgProgress.Dispose()
                Exit Sub
            End If

            If Conflicts.Count = 0 Then
                ' Offers no retry when all folders were already searched or there are no
                ' subfolders. The message says whether table or vendor-change conflicts were
                ' skipped.
                If bShowAll = True Or aFolders.Length = 0 Then
                    If bTableConflictsSkipped = True And bVendorConflictsSkipped = True Then
                        MsgBox(m_oResMgr.GetString("NoConflictsFoundButTableAndVendor"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
                    ElseIf bTableConflictsSkipped = True Then
                        MsgBox(m_oResMgr.GetString("NoConflictsFoundButTable"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
                    ElseIf bVendorConflictsSkipped = True Then
                        MsgBox(m_oResMgr.GetString("NoConflictsFoundButVendor"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
                    Else
                        MsgBox(m_oResMgr.GetString("NoConflictsFound"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
                    End If
                Else
                    Dim bMessageResult As Boolean = False
                    If bTableConflictsSkipped = True And bVendorConflictsSkipped = True Then
                        bMessageResult = (MsgBox(m_oResMgr.GetString("NoConflictsFoundButTableAndVendor_TryAll"), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, m_IOEM.MsgBoxTitle) = MsgBoxResult.Ok)
                    ElseIf bTableConflictsSkipped = True Then
                        bMessageResult = (MsgBox(m_oResMgr.GetString("NoConflictsFoundButTable_TryAll"), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, m_IOEM.MsgBoxTitle) = MsgBoxResult.Ok)
                    ElseIf bVendorConflictsSkipped = True Then
                        bMessageResult = (MsgBox(m_oResMgr.GetString("NoConflictsFoundButVendor_TryAll"), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, m_IOEM.MsgBoxTitle) = MsgBoxResult.Ok)
                    Else
                        bMessageResult = (MsgBox(m_oResMgr.GetString("NoConflictsFound_TryAll"), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, m_IOEM.MsgBoxTitle) = MsgBoxResult.Ok)
                    End If
                    ' Retries as a full search. This dialog pair is disposed only after that
                    ' nested call returns.
                    If bMessageResult Then OnResolveConflicts(True)
                End If
                pfrmMain.RemoveOwnedForm(dlgProgress)
                dlgProgress.Dispose()
                dlgResolve.Dispose()
            Else

                ' Initialize the resolve dlg
                pfrmMain.AddOwnedForm(dlgResolve)
                ' The dialog also gets the skip flags, the pre-selected index (-1 when none
                ' matched) and the locator-to-field mapping.
                dlgResolve.Init(Conflicts, selectedIndex, m_oClass, m_oProject, m_FieldLocatorMapping, bTableConflictsSkipped, bVendorConflictsSkipped)

                ' Hook up an event to the resolve status change
                AddHandler dlgResolve.ConflictResolveChanged, AddressOf OnConflictResolveChanged
                ' Resolve changes are saved to disk row by row while the modal dialog is open,
                ' through OnConflictResolveChanged.
                AddHandler dlgResolve.DocumentDeleted, AddressOf OnConflictDocumentDeleted
                AddHandler dlgResolve.UnloadPDF, AddressOf OnConflictUnloadPDF

                ' Show the resolve dlg
                dlgResolve.ShowDialog()

                ' Show an information regarding another re-training
                If dlgResolve.GetUnresolvedConflictCount = 0 Then
                    ' Shown only when the dialog reports no unresolved conflicts.
                    MsgBox(m_oResMgr.GetString("RetrainAfterResolveAllConflicts"), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
                End If

                ' Release the resolve dlg
                pfrmMain.RemoveOwnedForm(dlgResolve)
                dlgResolve.Dispose()
                ' Runs after the resolve dialog closes so that conflict files emptied during
                ' resolution can be removed. It reuses the progress dialog, which is released
                ' afterwards.
                RemoveEmptyConflictFiles(dlgProgress)

                ' Release the progress dlg
                pfrmMain.RemoveOwnedForm(dlgProgress)
                dlgProgress.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads every "*.conflict.xml" file in selectedFile's folder and appends one
    ''' FieldLevelConflict per conflict field. Table-field conflicts are skipped and flag
    ''' bTableConflictsSkipped. Returns False on cancel after hiding the progress dialog, and True
    ''' otherwise.
    ''' </summary>
    Private Function InitConflictList(ByVal Conflicts As List(Of FieldLevelConflict), ByVal selectedFile As System.IO.FileInfo, ByRef SelectedIndex As Integer, ByRef bTableConflictsSkipped As Boolean, ByRef bVendorConflictsSkipped As Boolean, ByVal dlgProgress As dlgSimpleProgress, ByVal bMultiMode As Boolean) As Boolean

        Dim sFileList() As String = System.IO.Directory.GetFiles(selectedFile.DirectoryName, "*.conflict.xml")
        Dim sConflictFileName As String

        dlgProgress.Title = FrmMainResources.frmMain_lng.CAPTION_ResolveConflicts
        dlgProgress.Message = FrmMainResources.frmMain_lng.MESSAGE_PreparingConflicts
        dlgProgress.Value = 0
        ' The progress range is reset per call to this folder's file count, so in multi mode the
        ' bar restarts for each folder.
        dlgProgress.Max = sFileList.Length

        dlgProgress.Show()

        ' In single mode the output list and flags start empty. In multi mode they build up across
        ' calls.
        If Not bMultiMode Then
            bTableConflictsSkipped = False
            bVendorConflictsSkipped = False
            Conflicts.Clear()
        End If

        ' process all conflict files
        For Each sConflictFileName In sFileList

            ' Load the kb conflict list
            Dim oKBConflictList As New KBConflictList
            oKBConflictList = KBConflictList.Load(sConflictFileName)

            ' Process all conflicts
            Dim oKBConflict As KBConflict
            Dim oKBConflictField As KBConflictField
            Dim oConflict As FieldLevelConflict
            For Each oKBConflict In oKBConflictList

                ' Process all fields
                For Each oKBConflictField In oKBConflict.Fields
                    Dim sConflictFieldName As String
                    ' Only the part before the first dot is used to look up the field definition.
                    ' For example, "LineItems.Amount" is looked up as "LineItems". The full name
                    ' is still stored in FieldName.
                    If oKBConflictField.Name.Contains(".") Then
                        ' split conflicts apart (name)
                        sConflictFieldName = oKBConflictField.Name.Split(CChar("."))(0)
                    Else
                        sConflictFieldName = oKBConflictField.Name
                    End If
                    Dim oFieldDef = m_oClass.Locators.ItemByName(sConflictFieldName)
                    If Not oFieldDef Is Nothing Then
                        ' Conflicts on table fields are not added. Pumping messages here keeps the
                        ' cancel button responsive during long runs of skipped fields.
                        If oFieldDef.FieldType = Galtarix.Cascade.XDoc.CscExtractionFieldType.CscExtractionFieldTypeTable Then
                            bTableConflictsSkipped = True

                            Try
                                ' Exceptions raised while processing pending UI messages are
                                ' ignored, so the scan continues.
                                System.Windows.Forms.Application.DoEvents()
                            Catch
                            End Try

                            If dlgProgress.IsCanceled Then
                                ' Hide the progress dlg

                                dlgProgress.Hide()
                                Return False
                            End If

                            ' Moves to the next field; the table conflict is not added to the
                            ' list.
                            Continue For
                        End If
                    End If

                    oConflict = New FieldLevelConflict
                    oConflict.FieldName = oKBConflictField.Name
                    oConflict.FileName1 = oKBConflict.FileName1
                    oConflict.FileName2 = oKBConflict.FileName2
                    oConflict.Subfolder1 = oKBConflict.Subfolder1
                    oConflict.Subfolder2 = oKBConflict.Subfolder2
                    oConflict.ConflictFileName = sConflictFileName
                    ' Each entry keeps its source file and conflict Id, so a resolve change can
                    ' find and update the matching record later.
                    oConflict.Id = oKBConflict.Id
                    Conflicts.Add(oConflict)

                    ' Get the selected index
                    If SelectedIndex = -1 AndAlso sConflictFileName.Replace("conflict.xml", "") = selectedFile.FullName.Remove(selectedFile.FullName.Length - 3, 3) Then
                        SelectedIndex = Conflicts.Count - 1
                    End If
                Next
                ' Since an entire Vendor Change line is inserted as one conflict there can be only one Vendor Change conflict. No need to look
                ' for additional Vendor Change conflicts in some other field.
                If oKBConflict.Type = ConflictType.VendorChange Then
                    ' Set whenever a vendor-change conflict is seen, even though its fields were
                    ' already added above.
                    bVendorConflictsSkipped = True
                End If
            Next

            Try
                System.Windows.Forms.Application.DoEvents()
            Catch
            End Try

            ' Cancel is checked once per file, after that file has been fully processed.
            If dlgProgress.IsCanceled Then
                ' Hide the progress dlg
                dlgProgress.Hide()

                Return False
            Else
                dlgProgress.Value += 1
            End If
        Next

        ' In multi mode the caller hides the dialog after the last folder.
        If Not bMultiMode Then dlgProgress.Hide()

        Return True
    End Function

    ''' <summary>
    ''' Goes through every conflict file in m_ConflictFileListMapping and deletes those that no
    ''' longer hold any conflict fields, including files with no conflicts at all. Missing files are
    ''' skipped. A cancel stops after the current file.
    ''' </summary>
    Private Sub RemoveEmptyConflictFiles(ByVal dlgProgress As dlgSimpleProgress)
        dlgProgress.Title = FrmMainResources.frmMain_lng.CAPTION_ResolveConflicts
        dlgProgress.Message = FrmMainResources.frmMain_lng.MESSAGE_CleaningUpConflicts
        dlgProgress.Value = 0
        dlgProgress.Max = m_ConflictFileListMapping.Count

        dlgProgress.Show()

        For Each item As KeyValuePair(Of String, Integer) In m_ConflictFileListMapping
            Dim bIsEmpty As Boolean = True
            Dim sConflictFileName As String = item.Key
            If System.IO.File.Exists(sConflictFileName) Then
                Dim clcl As KBConflictList = KBConflictList.Load(sConflictFileName)
                For Each conflict As KBConflict In clcl
                    ' One conflict that still has a field is enough to keep the file.
                    If conflict.Fields.Count > 0 Then
                        bIsEmpty = False
                        Exit For
                    End If
                Next conflict

                If bIsEmpty Then
                    Try
                        ' Files that cannot be deleted are left in place without an error.
                        System.IO.File.Delete(sConflictFileName)
                    Catch ex As Exception
                        ' Can be ignored
                    End Try
                End If
            End If

            dlgProgress.Value += 1
            System.Windows.Forms.Application.DoEvents()

            If dlgProgress.IsCanceled Then
                Exit For
            End If
        Next

        dlgProgress.Hide()
    End Sub

    ''' <summary>
    ''' The file name is not used; the view is updated the same way for any deletion.
    ''' </summary>
    Private Sub OnConflictDocumentDeleted(ByVal FileName As String)
        OnUpdateAfterDeletion(0)
    End Sub

    Private Sub OnConflictUnloadPDF()
        RaiseEvent UnloadPDF()
    End Sub

    ''' <summary>
    ''' Applies one resolve toggle from the dialog to its conflict file on disk, then redraws the
    ''' matching extraction row. Files not in m_ConflictFileListMapping, or conflicts whose Id is no
    ''' longer present, are ignored.
    ''' </summary>
    Private Sub OnConflictResolveChanged(ByVal Resolved As Boolean, ByVal ConflictFileName As String, ByVal Id As String, ByVal FieldName As String)

        If m_ConflictFileListMapping.ContainsKey(ConflictFileName) = False Then Exit Sub

        ' Get the index in the View to initiate an UI-update
        Dim nIndex As Integer = m_ConflictFileListMapping(ConflictFileName)

        ' Update the file list
        Dim oList As KBConflictList

        ' Load the conflict list
        oList = Galtarix.Shared.KBConflictList.Load(ConflictFileName)

        ' Get the conflict to change its resolve status
        Dim oConflict As KBConflict = oList.GetConflict(Id)
        If oConflict Is Nothing Then Exit Sub

        ' Delete/add the field, save the conflict list
        Dim oField As KBConflictField = oConflict.Fields.GetField(FieldName)
        ' Resolving removes the field entry. Unresolving adds it back only if it is missing, so
        ' repeated toggles do not create duplicates.
        If Resolved Then
            oConflict.Fields.Remove(oField)
        Else
            If oField Is Nothing Then
                oField = New KBConflictField
                oField.Name = FieldName
                oConflict.Fields.Add(oField)
            End If
        End If
        ' The whole list is saved first, so the text below is rebuilt from the state that was just
        ' written.
        oList.Save(ConflictFileName)

        ' Get the conflict info
        Dim sConflictText As String = ""
        Dim sConflictTooltip As String = ""
        BuildConflictText(oList, sConflictText, sConflictTooltip)

        ' Update the view
        Tree_Extraction.CellText(nIndex, COL_CONFLICTS) = sConflictText

        ' Store the tooltip
        Dim lItemData As Integer = Tree_Extraction.ItemData(nIndex)
        ' Tooltips are stored under the row's ItemData rather than its position in the view.
        m_SeparateTooltips(lItemData) = sConflictTooltip

        ' Recomputes the icon, because the conflict text may now be empty or non-empty.
        UpdateExtractionTrainingListImage(nIndex)

    End Sub
    ''' <summary>
    ''' Builds m_FieldLocatorMapping, a lookup from each trainable source locator key to the name of
    ''' the field that uses it. GetConflictInfo uses this lookup to turn locator names from conflict
    ''' files into field names. With no class, the mapping is set to Nothing.
    ''' </summary>
    Private Sub InitFieldLocatorMapping()

        If m_oClass Is Nothing Then
            m_FieldLocatorMapping = Nothing
            Return
        End If

        m_FieldLocatorMapping = New Dictionary(Of String, String)

        Dim oTrainableSourceLocators As List(Of Galtarix.Locator.modOnlineTraining.LocatorInfo) = Nothing
        Dim nIdx As Integer

        For nIdx = 0 To m_oClass.Fields.Count - 1

            Dim oFieldDef As Galtarix.Cascade.Project.CscFieldDef
            Dim oLocatorInfo As Galtarix.Locator.modOnlineTraining.LocatorInfo

            ' Derived fields are resolved to the definition they inherit, so the mapping uses the
            ' effective locator.
            oFieldDef = GetParentFieldDef(m_oClass, nIdx)

            oTrainableSourceLocators = New List(Of Galtarix.Locator.modOnlineTraining.LocatorInfo)
            Galtarix.Locator.modOnlineTraining.GetTrainableSrcLocators(m_oClass, oFieldDef.Locator, oFieldDef.LocatorSubField, True, oTrainableSourceLocators, False)

            Dim sKey As String
            For Each oLocatorInfo In oTrainableSourceLocators

                ' Keys are "Locator" or "Locator.SubField". For example, locator "AmountLoc" with
                ' subfield "Net" gives "AmountLoc.Net", the same format used in conflict field
                ' names.
                If oLocatorInfo.SubFieldName.Length = 0 Then
                    sKey = oLocatorInfo.Name
                Else
                    sKey = String.Format("{0}.{1}", oLocatorInfo.Name, oLocatorInfo.SubFieldName)
                End If
                ' When several fields share a locator key, the first field in index order keeps
                ' it.
                If m_FieldLocatorMapping.ContainsKey(sKey) = False Then
                    m_FieldLocatorMapping.Add(sKey, oFieldDef.Name)
                End If
            Next

        Next

    End Sub

    ''' <summary>
    ''' Walks up the parent classes while the field at fieldIndex is derived. It relies on the same
    ''' index naming the same field in every class of the chain. If a derived field is found in a
    ''' class with no parent, the project root class's field at that index is returned.
    ''' </summary>
    Private Function GetParentFieldDef(ByVal oClass As CscClass, ByVal fieldIndex As Integer) As CscFieldDef
        If oClass Is Nothing Then Return Nothing

        Dim oFieldDef As CscFieldDef = oClass.Fields.ItemByIndex(fieldIndex)

        If oFieldDef.Derived Then
            ' Return parent's field def if it is derived

            If oClass.ParentClass IsNot Nothing Then
                ' Recursive call
                Return GetParentFieldDef(oClass.ParentClass, fieldIndex)
            Else
                ' Get the default field def from the root class
                oFieldDef = m_oProject.RootClass.Fields.ItemByIndex(fieldIndex)
                Return oFieldDef
            End If

        Else
            Return oFieldDef
        End If
    End Function

    ''' <summary>
    ''' Collects display names and tooltips for every field in the list that has an entry in
    ''' m_FieldLocatorMapping. Each mapped field name appears once, even if several locators map to
    ''' it. Unmapped conflict fields are left out. Each vendor-change conflict adds one entry,
    ''' naming the other file when it has one. Both outputs always get the same number of items.
    ''' </summary>
    Private Sub GetConflictInfo(ByVal Conflicts As KBConflictList, ByRef FieldNamesArray() As String, ByRef TooltipsArray() As String)

        Dim ConflictFields As New List(Of String)()
        Dim ConflictTooltips As New List(Of String)()

        Dim oKBConflict As KBConflict
        Dim oKBConflictField As KBConflictField

        For Each oKBConflict In Conflicts
            For Each oKBConflictField In oKBConflict.Fields

                If m_FieldLocatorMapping.ContainsKey(oKBConflictField.Name) Then
                    Dim sFieldName As String = m_FieldLocatorMapping(oKBConflictField.Name)
                    ' Field name and tooltip are added together to keep the two arrays aligned.
                    If ConflictFields.Contains(sFieldName) = False Then
                        ConflictFields.Add(sFieldName)
                        ConflictTooltips.Add(sFieldName)
                    End If
                End If
            Next

            ' Add vendor fields to the list of conflict fields
            If oKBConflict.Type = ConflictType.VendorChange Then
                If oKBConflict.FileName2.Length > 0 Then
                    ConflictFields.Add(String.Format(m_oResMgr.GetString("VendorFields2"), oKBConflict.FileName2))

                    ' The vendor tooltip names the other file's subfolder only when it differs
                    ' from the first. An empty subfolder is shown with the "<Default>" resource
                    ' text.
                    If oKBConflict.Subfolder1 = oKBConflict.Subfolder2 Then
                        ConflictTooltips.Add(String.Format(m_oResMgr.GetString("VendorFieldsTT"), oKBConflict.FileName2))
                    ElseIf oKBConflict.Subfolder2.Length = 0 Then
                        ConflictTooltips.Add(String.Format(m_oResMgr.GetString("VendorFieldsTT2"), oKBConflict.FileName2, m_oResMgr.GetString("<Default>")))
                    Else
                        ConflictTooltips.Add(String.Format(m_oResMgr.GetString("VendorFieldsTT2"), oKBConflict.FileName2, oKBConflict.Subfolder2))
                    End If

                Else
                    ConflictFields.Add(m_oResMgr.GetString("VendorFields"))
                    ConflictTooltips.Add(m_oResMgr.GetString("VendorFields"))
                End If
            End If
        Next

        FieldNamesArray = ConflictFields.ToArray()
        TooltipsArray = ConflictTooltips.ToArray()
    End Sub
    ''' <summary>
    ''' Returns an empty string when no project is loaded.
    ''' </summary>
    Private Function GetNewSamplesFilePath() As String
        Dim sNSPath As String = String.Empty
        If Not m_oProject Is Nothing Then
            sNSPath = m_oProject.OLPath
        End If
        Return sNSPath
    End Function

    ''' <summary>
    ''' The database file sits directly in the online-learning folder under a fixed name.
    ''' </summary>
    Private Function GetNewSamplesDBFilename() As String
        Dim sNSDBFName As String = String.Empty
        If Not m_oProject Is Nothing Then
            ' access DB is in the Online Learning folder
            sNSDBFName = m_oProject.OLPath & "\MyNewSamplesDB.mdb"
        End If
        Return sNSDBFName
    End Function


    ''' <summary>
    ''' Opens or reuses the new-samples database, rebuilds both filter sets after a reopen, and
    ''' queries the training documents. It then fills m_oTrainDocNodes and shows the list.
    ''' bLoadDatabase forces the open path even when a database is already open. bSpecificSamples
    ''' selects which filter set is used for the query.
    ''' </summary>
    Private Sub InternalOpenNewSamplesDir(ByVal bLoadDatabase As Boolean, ByVal bSpecificSamples As Boolean)

        Dim sDBFName As String = ""
        Dim nCurrTrainDocIdx As Integer
        Dim oCscDocNode As CscDocNode
        Dim oCscXDocNode As CscXDocNode
        Dim oTrainDoc As TrainDoc

        sDBFName = GetNewSamplesDBFilename()
        Dim sOLPath As String = GetNewSamplesFilePath()

        If bLoadDatabase OrElse m_oNewSamplesDB.IsOpen = False Then
            ' Must unload silently
            ' Reload DB only if different (case-insensitive compare)
            If m_oNewSamplesDB IsNot Nothing Then
                ' A case-insensitive match with the file already held ends the call here, so
                ' neither the filters nor the node list are rebuilt.
                If String.Compare(m_oNewSamplesDB.DBFilename, sDBFName, True) = 0 Then Exit Sub
                m_oNewSamplesDB.Close()
            End If

            ' Clearing both sets first means a missing database file leaves them as Nothing.
            ' OnFilterNewSamples checks for that to refuse filtering.
            m_oFilterOptionsGeneric = Nothing 'Forces a reload
            m_oFilterOptionsSpecific = Nothing 'Forces a reload
            If System.IO.File.Exists(sDBFName) = True Then
                m_oNewSamplesDB.Open(sDBFName)
                m_oFilterOptionsGeneric = New Galtarix.Mailroom.NewSamples.TrainDocFilterOptions(sOLPath)
                m_oFilterOptionsSpecific = New Galtarix.Mailroom.NewSamples.TrainDocFilterOptions()

                Dim oFilterOption As Galtarix.Mailroom.NewSamples.FilterOption
                ' Both sets start with the class filter active. The generic set sets it to False
                ' and the specific set to True, which is the only difference between them.
                oFilterOption = m_oFilterOptionsGeneric.GetByType(Galtarix.Mailroom.NewSamples.FilterOption.FilterOptionType.foClass)
                oFilterOption.Active = True
                oFilterOption.Value1 = (False)
                oFilterOption = m_oFilterOptionsSpecific.GetByType(Galtarix.Mailroom.NewSamples.FilterOption.FilterOptionType.foClass)
                oFilterOption.Active = True
                oFilterOption.Value1 = (True)
            End If
        End If

        m_oTrainDocNodes = New List(Of CscDocNode)

        ' Without a database file, an empty node list is shown.
        If System.IO.File.Exists(sDBFName) = False Then
            ShowNewSamples()
        Else

            If bSpecificSamples = False Then
                m_oTrainDocs = m_oNewSamplesDB.GetTrainDocs(m_oFilterOptionsGeneric.GetAllActive())
            Else
                m_oTrainDocs = m_oNewSamplesDB.GetTrainDocs(m_oFilterOptionsSpecific.GetAllActive())
            End If

            m_oTrainDocNodes = New List(Of CscDocNode)

            For nCurrTrainDocIdx = 0 To m_oTrainDocs.Count - 1
                oTrainDoc = m_oTrainDocs.Item(nCurrTrainDocIdx)
                oCscXDocNode = New CscXDocNodeClass
                oCscDocNode = New CscDocNodeClass
                oCscXDocNode.SetFileName(oTrainDoc.XDCFilePath, CscXDocNodeFileType.CscXDocNodeFileTypeXDC)
                oCscXDocNode.DeleteFieldsOnLoad = False
                oCscDocNode.Representations.Append(oCscXDocNode)
                m_oTrainDocNodes.Add(oCscDocNode)
            Next nCurrTrainDocIdx

            ShowNewSamples()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user edit the generic filter set in a dialog. If the dialog reports a change, the
    ''' list is re-queried with those filters and the tree is refilled. The dialog is disposed on
    ''' every path, and the field is cleared afterwards.
    ''' </summary>
    Private Sub OnFilterNewSamples()

        ' Show filter options
        m_oDlgFilterOptions = New dlgFilterOptions
        m_oDlgFilterOptions.HelpContextID = 16

        ' No generic filter set means no database was opened, so the dialog is discarded without
        ' being shown.
        If m_oFilterOptionsGeneric Is Nothing Then
            m_oDlgFilterOptions.Dispose()
            m_oDlgFilterOptions = Nothing
            Exit Sub
        End If

        ' The caption comes from the filter-option resource text with its periods removed.
        If m_oDlgFilterOptions.GetFilterOptions(m_oFilterOptionsGeneric, m_oNewSamplesDB, m_IOEM.MsgBoxTitle, "", m_oResMgr.GetString("UTM_FilterOption").Replace(".", ""), "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath") Then
            ' Filter option changed

            ' Get the list of filtered new sample xdc files
            m_oTrainDocs = m_oNewSamplesDB.GetTrainDocs(m_oFilterOptionsGeneric.GetAllActive())

            'Construct new list of CscDocNode objects
            Dim nCurrTrainDocIdx As Integer
            Dim oCscDocNode As Galtarix.Cascade.Project.CscDocNode
            Dim oTrainDoc As TrainDoc
            Dim oCscXDocNode As Galtarix.Cascade.Project.CscXDocNode

            m_oTrainDocNodes = New List(Of CscDocNode)
            For nCurrTrainDocIdx = 0 To m_oTrainDocs.Count - 1
                oTrainDoc = m_oTrainDocs.Item(nCurrTrainDocIdx)
                oCscXDocNode = New CscXDocNodeClass
                oCscDocNode = New CscDocNodeClass
                oCscXDocNode.SetFileName(oTrainDoc.XDCFilePath, CscXDocNodeFileType.CscXDocNodeFileTypeXDC)
                oCscXDocNode.DeleteFieldsOnLoad = False
                oCscDocNode.Representations.Append(oCscXDocNode)
                m_oTrainDocNodes.Add(oCscDocNode)
            Next nCurrTrainDocIdx

            ' Fill tree
            InsertNewSampleFiles()
        End If
        m_oDlgFilterOptions.Dispose()
        m_oDlgFilterOptions = Nothing
    End Sub

End Class
