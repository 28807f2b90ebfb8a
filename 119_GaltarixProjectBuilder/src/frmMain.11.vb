' Manages the main form's project lifecycle: switching the file list between its document sources,
' resetting the form to an empty project, creating standard or invoice projects, loading a project
' from disk, and holding a lock file beside the open project. SetFileListMode keeps the main and
' file-list toolbars in step with the chosen source and enables only the batch actions that source
' supports. The new-project paths save the project before any control is bound to it, and they
' stop early if that save fails. TryLock and ReleaseLock share m_ProjectLockFile: an open,
' unshared stream on a ".lck" file exists while the lock is held, and ClearProject releases it
' before the project is emptied.
Imports ZOHelp
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Shared
Imports Galtarix.ProjectExtension
Imports System.Windows.Forms

Partial Friend Class frmMain
    Inherits Form
    Implements Galtarix.Locator.IApplicationWindow, Galtarix.ProjectExtension.IApplication, IDisable

#Region "Memaber Variables"

    ' declarations of variables in use for the project

#End Region

    ''' <summary>
    ''' Selects a document source for CtlFileLists and sets the enabled state of every batch tool
    ''' for that source; each Case checks the matching state button on both utmMain and utmFileList
    ''' so the two toolbars agree.
    ''' </summary>
    Private Sub SetFileListMode(ByVal eMode As modMain.DocViewerSource)

        Dim oTool As StateButtonTool
        Dim bOn As Boolean
        Dim sString As String

        ' m_bSkipSelectFilelist is set before any tool is touched, so a nested call made while
        ' this one runs, such as one from a handler reacting to the Checked changes below, returns
        ' here without doing anything.
        If m_bSkipSelectFilelist Then
            Exit Sub
        End If

        m_bSkipSelectFilelist = True

        ' remove tooltip window
        OnHideMatrix(True)

        ' The flag is cleared on both the normal path and the rethrow path, so an exception does
        ' not leave later calls silently skipped.
        Try

            Select Case eMode

                Case DocViewerSource.DocViewerFromXFolder
                    oTool = utmMain.Tools("TestFolder")
                    ' Checked is only written when it is False, so a button that is already on is
                    ' not set again.
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If

                    oTool = utmFileList.Tools("TestXFolder")
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If


                    ' bOn needs both a project object and a non-empty file name; for a project
                    ' with FileName "" every test-folder action below is turned off.
                    bOn = Not m_Project Is Nothing AndAlso m_Project.FileName <> ""

                    Me.CtlFileLists.FileListSource = DocViewerSource.DocViewerFromXFolder

                    utmMain.Tools("OCRSelectedDocuments").SharedProps.Enabled = bOn
                    ' Recursive and folder-level tools need foldering as well as bOn: with
                    ' FolderingEnabled False and bOn True, "OCRSelectedDocuments" is enabled but
                    ' "OCRSelectedDocumentsRecursive" is not.
                    utmMain.Tools("OCRSelectedDocumentsRecursive").SharedProps.Enabled = m_Project.FolderingEnabled And bOn
                    utmMain.Tools("ClassifySelectedDocuments").SharedProps.Enabled = bOn
                    utmMain.Tools("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = m_Project.FolderingEnabled And bOn
                    utmMain.Tools("ExtractSelectedDocuments").SharedProps.Enabled = bOn
                    utmMain.Tools("ProcessSelectedDocuments").SharedProps.Enabled = bOn
                    utmMain.Tools("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = m_Project.FolderingEnabled And bOn

                    utmMain.Tools("Perform Auto-Foldering").SharedProps.Enabled = m_Project.FolderingEnabled And bOn
                    utmMain.Tools("ExtractSelectedFolders").SharedProps.Enabled = m_Project.FolderingEnabled And bOn
                    utmMain.Tools("ExtractBatchFoldersRecursive").SharedProps.Enabled = m_Project.FolderingEnabled And bOn
                    utmMain.Tools("ProcessBatch").SharedProps.Enabled = m_Project.FolderingEnabled And bOn

                    utmMain.Tools("ClearInfoAll").SharedProps.Enabled = bOn
                    ' Separation testing also depends on the project's ActivateDocumentSeparation
                    ' setting.
                    utmMain.Tools("Test Document Separation").SharedProps.Enabled = bOn And m_Project.ActivateDocumentSeparation
                    EnableTestValidationTool(bOn)
                    EnableTestVerificationTool(bOn)


                ' For the classification training set, classifying the selected documents is the
                ' only action that can be enabled, and only when the tree holds at least one
                ' entry; every other tool is switched off.
                Case DocViewerSource.DocViewerFromTrainset
                    oTool = utmMain.Tools("TrainingSet")
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If

                    oTool = utmFileList.Tools("Training Set (Classification)")
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If

                    Me.CtlFileLists.FileListSource = eMode

                    utmMain.Tools("OCRSelectedDocuments").SharedProps.Enabled = False
                    utmMain.Tools("OCRSelectedDocumentsRecursive").SharedProps.Enabled = False
                    ' ListCount > 0 means an empty training set leaves classification disabled as
                    ' well; a set of 1 enables it.
                    utmMain.Tools("ClassifySelectedDocuments").SharedProps.Enabled = CtlFileLists.Tree_Trainset.ListCount > 0
                    utmMain.Tools("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ExtractSelectedDocuments").SharedProps.Enabled = False
                    utmMain.Tools("ProcessSelectedDocuments").SharedProps.Enabled = False
                    utmMain.Tools("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = False

                    utmMain.Tools("Perform Auto-Foldering").SharedProps.Enabled = False
                    utmMain.Tools("ExtractSelectedFolders").SharedProps.Enabled = False
                    utmMain.Tools("ExtractBatchFoldersRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ProcessBatch").SharedProps.Enabled = False

                    utmMain.Tools("ClearInfoAll").SharedProps.Enabled = False

                    EnableTestValidationTool(False)
                    EnableTestVerificationTool(False)
                    utmMain.Tools("Test Document Separation").SharedProps.Enabled = False


                ' For the selection list, OCR, classify, extract, process and separation testing
                ' all depend on Tree_Selection being non-empty; recursive, folder and batch tools
                ' are always off here.
                Case DocViewerSource.DocViewerFromSelection
                    oTool = utmMain.Tools("SelectionList")
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If

                    oTool = utmFileList.Tools("Selection")
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If

                    Me.CtlFileLists.FileListSource = eMode

                    utmMain.Tools("OCRSelectedDocuments").SharedProps.Enabled = CtlFileLists.Tree_Selection.ListCount > 0
                    utmMain.Tools("OCRSelectedDocumentsRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ClassifySelectedDocuments").SharedProps.Enabled = CtlFileLists.Tree_Selection.ListCount > 0
                    utmMain.Tools("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ExtractSelectedDocuments").SharedProps.Enabled = CtlFileLists.Tree_Selection.ListCount > 0
                    utmMain.Tools("ProcessSelectedDocuments").SharedProps.Enabled = CtlFileLists.Tree_Selection.ListCount > 0
                    utmMain.Tools("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = False

                    utmMain.Tools("Perform Auto-Foldering").SharedProps.Enabled = False
                    utmMain.Tools("ExtractSelectedFolders").SharedProps.Enabled = False
                    utmMain.Tools("ExtractBatchFoldersRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ProcessBatch").SharedProps.Enabled = False
                    utmMain.Tools("ClearInfoAll").SharedProps.Enabled = False

                    EnableTestValidationTool(False)
                    EnableTestVerificationTool(False)
                    utmMain.Tools("Test Document Separation").SharedProps.Enabled = CtlFileLists.Tree_Selection.ListCount > 0

                    If m_MainAreaMode = eMainAreaModes.modeResultMatrix Then
                        ' SetMainAreaMode returns the key of the tool for the restored mode; an
                        ' empty string means no tool has to be checked.
                        sString = Me.SetMainAreaMode(m_PrevMainAreaMode, False)
                        If Len(sString) > 0 Then
                            ' Selecting a new node has setting back the main area 
                            ' from Result Matrix to m_PrevMainAreaMode view 
                            oTool = utmMain.Tools(sString)
                            oTool.Checked = True
                            oTool = utmMode.Tools(sString)
                            oTool.Checked = True
                        End If
                    End If

                ' For the extraction training set, classify, extract and process follow whether
                ' Tree_Extraction has entries; OCR and all recursive, folder and batch tools are
                ' disabled.
                Case DocViewerSource.DocViewerFromExtrationTrainset
                    oTool = utmMain.Tools("Training Set (Extraction)")
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If

                    oTool = utmFileList.Tools("Training Set (Extraction)")
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If

                    Me.CtlFileLists.FileListSource = DocViewerSource.DocViewerFromExtrationTrainset

                    utmMain.Tools("OCRSelectedDocuments").SharedProps.Enabled = False
                    utmMain.Tools("OCRSelectedDocumentsRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ClassifySelectedDocuments").SharedProps.Enabled = Me.CtlFileLists.Tree_Extraction.ListCount > 0
                    utmMain.Tools("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ExtractSelectedDocuments").SharedProps.Enabled = Me.CtlFileLists.Tree_Extraction.ListCount > 0
                    utmMain.Tools("ProcessSelectedDocuments").SharedProps.Enabled = Me.CtlFileLists.Tree_Extraction.ListCount > 0
                    utmMain.Tools("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = False

                    utmMain.Tools("Perform Auto-Foldering").SharedProps.Enabled = False
                    utmMain.Tools("ExtractSelectedFolders").SharedProps.Enabled = False
                    utmMain.Tools("ExtractBatchFoldersRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ProcessBatch").SharedProps.Enabled = False

                    utmMain.Tools("ClearInfoAll").SharedProps.Enabled = False
                    EnableTestValidationTool(False)
                    EnableTestVerificationTool(False)
                    utmMain.Tools("Test Document Separation").SharedProps.Enabled = False

                ' For new samples, classifying is the only action that can be enabled, and only
                ' while Tree_NewSamples is non-empty.
                Case DocViewerSource.DocViewerFromMyNewSamples
                    oTool = utmMain.Tools("My New Samples")
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If

                    oTool = utmFileList.Tools("My New Samples")
                    If (oTool.Checked = False) Then
                        oTool.Checked = True
                    End If

                    Me.CtlFileLists.FileListSource = DocViewerSource.DocViewerFromMyNewSamples

                    utmMain.Tools("OCRSelectedDocuments").SharedProps.Enabled = False
                    utmMain.Tools("OCRSelectedDocumentsRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ClassifySelectedDocuments").SharedProps.Enabled = Me.CtlFileLists.Tree_NewSamples.ListCount > 0
                    utmMain.Tools("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ExtractSelectedDocuments").SharedProps.Enabled = False
                    utmMain.Tools("ProcessSelectedDocuments").SharedProps.Enabled = False
                    utmMain.Tools("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = False

                    utmMain.Tools("Perform Auto-Foldering").SharedProps.Enabled = False
                    utmMain.Tools("ExtractSelectedFolders").SharedProps.Enabled = False
                    utmMain.Tools("ExtractBatchFoldersRecursive").SharedProps.Enabled = False
                    utmMain.Tools("ProcessBatch").SharedProps.Enabled = False
                    utmMain.Tools("ClearInfoAll").SharedProps.Enabled = False
                    EnableTestValidationTool(False)
                    EnableTestVerificationTool(False)
                    utmMain.Tools("Test Document Separation").SharedProps.Enabled = False

            End Select

        Catch ex As Exception
            ' Reset before rethrowing, for the same reason as the reset after the Try block.
            m_bSkipSelectFilelist = False
            Throw
        End Try

        m_bSkipSelectFilelist = False

    End Sub

#Region "File Menu Handlers"

    ''' <summary>
    ''' Returns the form to a no-project state in a set order: open dialogs are closed, a running
    ''' script is stopped, the lock is released, then the project and options are emptied, and
    ''' finally every view is cleared and the file list is reset.
    ''' </summary>
    Public Sub ClearProject()
        CtlFieldDef.HideCurrentPropDlg()
        CtlFieldView.CloseTableDialog()

        If Not m_SepViewer Is Nothing Then
            m_SepViewer.Close()
        End If

        ' Close iScripts
        If Not m_Script Is Nothing Then
            ' DoEvents runs after the script is stopped, so window messages already queued are
            ' handled before the lock is released and the project cleared.
            If m_Script.ScriptControl.Run = True Then
                m_Script.ScriptControl.Run = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
        ' ReleaseLock closes and deletes the lock file and does nothing when no lock is held, so
        ' calling it for a never-saved project is harmless.
        ReleaseLock()
        m_Project.Clear()
        ProjectExt.ResetPasswordFlags()

        m_ViewOptions = New Collection
        m_ReferenceFDS = New Galtarix.Cascade.Project.CscFileDocSet

        ' An existing options object is cleared in place; one is only created when none exists.
        If Not m_ProjOptions Is Nothing Then
            m_ProjOptions.Clear()
        Else
            m_ProjOptions = New clsProjOptions
        End If
        ' Class numbering restarts at 1 and the view count at 0, so names generated for the next
        ' project start from the beginning.
        m_ClassIndex = 1
        m_ViewCount = 0
        m_SelectedClass = Nothing
        m_oInstructionClassifier = Nothing
        m_bErrorInProjectLoad = False

        UpdateFolderTree()
        UpdateClassTree()
        CtlInstructions.Clear()
        CtlInstructions.SetProject(m_Project)
        CtlClassificationResults.Clear()
        m_ViewerControl.Clear()
        m_DocViewer.Hide()
        CtlFieldView.Clear()
        CtlResultMatrix.Clear()
        CtlFieldDef.SetClass(Nothing)
        CtlFolderFieldDef.SetFolder(Nothing)
        CtlValidationRules.SetClass(Nothing)
        CtlDocumentReviewRules.SetClass(Nothing)
        CtlFolderValidationRules.SetFolder(Nothing)
        CtlDocReviewFolderRules.SetFolder(Nothing, True)

        UnloadDlgEditDocument()

        ProjectNotModified()

        ' Re-evaluates the test-folder tools against the cleared project, where bOn depends on
        ' m_Project.FileName.
        SetFileListMode(DocViewerSource.DocViewerFromXFolder)
        m_CurrentCutClass = ""
        ' Emptying m_CurrentCutClass and disabling PasteClass stops a class cut from the old
        ' project being pasted into the next one.
        utmMain.Tools("PasteClass").SharedProps.Enabled = False

        m_DRMenuCustomization = Nothing
    End Sub

    ' OnNewInvoiceProject: Get settings from user, create new project
    Public Sub OnNewInvoiceProject()

        ' Creates an invoice project through dlgNewInvoiceProject; the dialog object is disposed
        ' on both the early-exit path and the normal end.
        Dim sProjFilename As String
        Dim oNewProject As dlgNewInvoiceProject

        ' Cancelling the save prompt leaves the current project untouched and does not use up a
        ' project number.
        If AskForSavingProject() = DialogResult.Cancel Then Exit Sub

        oNewProject = New dlgNewInvoiceProject
        ' The counter rises on every attempt that gets past the save prompt, even if the dialog is
        ' then cancelled; after two attempts the suggested name is NAME_Project followed by "2".
        m_NewProjCount += 1
        m_ProjOptions.ProjName = FrmMainResources.frmMain_lng.NAME_Project & CStr(m_NewProjCount)

        sProjFilename = oNewProject.CreateNewInvoiceProject(m_ProjOptions, Me)

        ' An empty file name from the dialog means no project was created, so only the dialog is
        ' disposed.
        If Len(sProjFilename) > 0 Then
            Me.ProjectFilename = sProjFilename
            DisplayNoIcon()
            ' As in OnNewProject, the project is not shown as loaded without a lock.
            If Not OnSaveProject(True, sProjFilename) Then
                ' On a failed save the title, file list and menus are not updated.
                oNewProject.Dispose()
                Exit Sub
            End If
            DisplayAppTitle(sProjFilename, False)
            CtlFileLists.Project = m_Project
            ' Next-document navigation is enabled only when ReloadTestFolder reports True.
            If CtlFileLists.ReloadTestFolder Then
                m_ViewerControl.EnableNextDoc(True)
            End If
            ' Unlike OnNewProject, this path does not bind the field-definition and rule controls
            ' to the new project and does not call InitTestValidationTools.
            CtlClassificationResults.Clear()

            'New project is created we can enable all project related menu items
            EnableProjMenuItems()

            'Set the Application Mode according to the Project Mode
            UpdateApplicationModeFromProject()

            UpdateFolderTree()
            UpdateClassTree()
            UpdateFolderingEnabled()
        End If
        oNewProject.Dispose()

    End Sub

    ' OnNewProject: Get settings from user, create new project
    Public Sub OnNewProject()

        ' Creates a standard project through frmNewProject, saves it, then binds every editor
        ' control to the new project's root class or root folder.
        Dim sProjFilename As String
        Dim oNewProject As frmNewProject

        If AskForSavingProject() = DialogResult.Cancel Then Exit Sub

        oNewProject = New frmNewProject
        m_NewProjCount += 1
        m_ProjOptions.ProjName = FrmMainResources.frmMain_lng.NAME_Project & CStr(m_NewProjCount)

        sProjFilename = oNewProject.CreateNewProject(m_ProjOptions, Me)

        If Len(sProjFilename) > 0 Then
            Me.ProjectFilename = sProjFilename
            DisplayNoIcon()

            ' get a lock for the project
            If Not OnSaveProject(True, sProjFilename) Then
                ' Returning here skips all control binding and menu enabling below.
                oNewProject.Dispose()
                Exit Sub
            End If
            DisplayAppTitle(sProjFilename, False)
            CtlFileLists.Project = m_Project
            If CtlFileLists.ReloadTestFolder Then
                m_ViewerControl.EnableNextDoc(True)
            End If

            ' now we should set a class in class tree
            ' necessary when adding a field
            CtlFileLists.SetClass(Nothing)

            ' Each control gets SetProject before SetClass or SetFolder, so the class or folder it
            ' receives belongs to the project it already holds.
            CtlFieldDef.SetProject(m_Project)
            CtlFieldDef.SetClass(m_Project.RootClass)

            CtlFolderFieldDef.SetProject(m_Project)
            CtlFolderFieldDef.SetFolder(m_Project.RootFolder)

            CtlInstructions.SetProject(m_Project)
            CtlInstructions.SetClass(Nothing)
            CtlValidationRules.SetProject(m_Project)
            CtlValidationRules.SetClass(m_Project.RootClass)
            ' Rule controls are enabled before the project is assigned to them.
            CtlDocumentReviewRules.SetEnableDisable(True)
            CtlDocumentReviewRules.SetProject(m_Project)
            CtlDocumentReviewRules.SetClass(m_Project.RootClass)

            ' Populate Folder level Validation rules
            CtlFolderValidationRules.SetProject(m_Project)
            ' Folder-level controls start at the root folder, just as the class-level controls
            ' start at the root class.
            CtlFolderValidationRules.SetFolder(m_Project.RootFolder)
            CtlDocReviewFolderRules.SetEnableDisable(True)
            CtlDocReviewFolderRules.SetProject(m_Project)
            CtlDocReviewFolderRules.SetFolder(m_Project.RootFolder, True)

            CtlClassificationResults.Clear()

            'New project is created we can enable all project related menu items
            UpdateFolderTree()
            ' The trees are refreshed after all controls are bound and before menus are enabled
            ' and the application mode is set.
            UpdateClassTree()
            UpdateFolderingEnabled()
            EnableProjMenuItems()

            'Set the Application Mode according to the Project Mode
            UpdateApplicationModeFromProject()

            'Init the test validation Toolbar
            InitTestValidationTools()
        End If
        oNewProject.Dispose()

    End Sub

    ' OnLoadProject: ask user for file-name, load project from disk
    Public Sub OnLoadProject()

        ' Asks to save the current project, lets the user choose a file, and either converts an
        ' old invoice project or loads the chosen file.
        Dim Res As DialogResult

        If AskForSavingProject() = DialogResult.Cancel Then
            Exit Sub
        End If

        Try
            ' The dialog starts at the last stored project path; any registry failure is ignored,
            ' so the dialog still opens.
            OpenFileDialog.FileName = Galtarix.Shared.Registry.Instance.GetUserSettings(Galtarix.Locator.modInfo.REG_ROOT, Galtarix.Locator.modInfo.REG_SEC_SETTINGS, "ProjectPath", "")
        Catch ex As Exception
            ' do nothing
        End Try

        'Display dialog for open project

        With OpenFileDialog
            .Title = FrmMainResources.frmMain_lng.CAPTION_LoadProject
            .Filter = FrmMainResources.frmMain_lng.FILEFILTER_ProjectFilterString
            ' FilterIndex is 1-based, so this selects the first filter in the project filter
            ' string.
            .FilterIndex = 1
        End With

        Res = OpenFileDialog.ShowDialog

        If Res = DialogResult.Cancel Then
            ' Cancelling restores the default cursor and leaves the current project loaded.
            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            ' The extension is compared without regard to case, so a name ending in XPR is
            ' converted too.
            If (modMain.m_IOEM.SupportInvoiceEdition) AndAlso OpenFileDialog.FileName.EndsWith("xpr", System.StringComparison.OrdinalIgnoreCase) Then
                ' Conversion takes the place of a normal load; LoadProject is not called for these
                ' files.
                ConvertOldBerninaProject(OpenFileDialog.FileName)
                Exit Sub
            Else
                Try
                    ' The dialog's read-only checkbox is passed on; any load exception restores
                    ' the cursor and is shown in the error dialog instead of being propagated.
                    LoadProject(Me.OpenFileDialog.FileName, OpenFileDialog.ReadOnlyChecked, True)
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Takes an exclusive lock by creating a ".lck" file in the project's folder with the project's
    ''' base name and keeping the stream open in m_ProjectLockFile; returns False after showing a
    ''' message if the file cannot be opened.
    ''' </summary>
    Private Function TryLock(ByVal ProjFilename As String) As Boolean
        Dim fi As New IO.FileInfo(ProjFilename)
        ' The extension is stripped by length: for "Sample.prj", Name has 10 characters and
        ' Extension ".prj" has 4, so Substring(0, 6) gives "Sample" and the lock file is
        ' "Sample.lck".
        Dim sLockFN As String = fi.DirectoryName + "\" + fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length) + ".lck"
        Try
            ' FileShare.None makes any other open of the same lock file fail while this stream
            ' stays open, and FileMode.Create creates or truncates the file.
            m_ProjectLockFile = New IO.FileStream(sLockFN, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            Return True
        Catch ex As Exception
            ' Any failure, whether a sharing conflict or a missing folder, is reported as a locked
            ' project named after ProjFilename.
            Dim msg As String = String.Format(FrmMainResources.frmMain_lng.MESSAGE_ProjFileLocked, ProjFilename)
            System.Windows.Forms.MessageBox.Show(msg, modMain.m_IOEM.MsgBoxTitle)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Undoes TryLock: closes the held stream and deletes the lock file it created.
    ''' </summary>
    Private Sub ReleaseLock()
        If Not m_ProjectLockFile Is Nothing Then
            Try
                Dim sLockFN As String = m_ProjectLockFile.Name
                ' The stream is closed before the delete, because this process's own unshared
                ' handle would otherwise block the deletion.
                m_ProjectLockFile.Close()
                Dim fi As New IO.FileInfo(sLockFN)
                fi.Delete()

            Catch ex As Exception
                ' A failed close or delete is only shown to the user; the lock file may then stay
                ' on disk.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, modMain.m_IOEM.MsgBoxTitle)
            End Try
            ' The field is set to Nothing whether or not deletion succeeded, so a second call does
            ' nothing.
            m_ProjectLockFile = Nothing
        End If
    End Sub

#End Region


End Class
