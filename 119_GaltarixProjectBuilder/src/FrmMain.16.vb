' Drives the project builder's training and testing actions on the main form: extraction training,
' the validation form and folder panel designers, document separation display and benchmark, and
' interactive verification and validation tests. The methods share the loaded m_Project, the class
' or folder selected in the trees, and the batch shown in CtlFileLists. Before opening a designer
' or a test dialog they close the script form, and they restore window position, size and splitter
' values from the user settings. The test dialogs run modally with the toolbar disabled; the batch
' interactive mode and the script execution mode are set before the dialog and reset afterwards.
Imports Infragistics.Win
Imports System.Management
Imports Galtarix.WinWrapBasic.V9
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Common.BatchEditing
Imports Galtarix.Mailroom.Common.UI
Imports Galtarix.Cascade.AxStat
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.AFC
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.Memphis
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Memphis.AxViewer
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Memphis.AxTreeGrid
Imports Galtarix.Memphis.FR
Imports Galtarix.Locator
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared
Imports Galtarix.OEM
Imports Galtarix.Verification
Imports Galtarix.Validation
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.TransConf.Repository.Interface
Imports Galtarix.Cascade.Image

Partial Friend Class frmMain
    Inherits Form

    ''' <summary>
    ''' Runs extraction training on the loaded project after an optional save prompt and a view
    ''' count check, then saves the project and refreshes the extraction training folder in the file
    ''' lists.
    ''' </summary>
    Private Sub TrainExtraction()
        Dim lCount As Integer
        Dim frmDialog As dlgProgress

        If m_Project Is Nothing Then Exit Sub

        ' Is project modified?
        If m_ProjModified Then
            ' The setting defaults to "0" and is stored as -1 once the user opts out. Through CInt
            ' and the Boolean conversion, 0 becomes False and -1 becomes True, so the prompt keeps
            ' appearing until the box is checked.
            Dim bDontAskAgain As Boolean = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "AskForSaveBeforeTraining", "0"))
            If Not bDontAskAgain Then
                Dim f As New Galtarix.Shared.dlgNotAgain
                Dim sText As String = FrmMainResources.frmMain_lng.MESSAGE_YouMadeChanges
                Dim sCaption As String = FrmMainResources.frmMain_lng.CAPTION_SaveProject
                ' Only Cancel aborts; any other answer continues to training.
                If f.ShowNotAgain(Me, sCaption, sText, bDontAskAgain) = DialogResult.Cancel Then
                    Exit Sub
                End If
                ' Written only when the box was checked; later runs then read -1 and skip the
                ' prompt entirely.
                If bDontAskAgain Then Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "AskForSaveBeforeTraining", -1)
            End If
        End If

        ' Does the project have the right amount of views?
        lCount = m_Project.Views.Count
        ' Training needs one view option per project view. For example, 3 project views and 2 view
        ' options show the error with "3" and "2" and return before the cursor changes.
        If lCount <> m_ViewOptions.Count Then
            MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.ERROR_InconsistentViewSettings, CStr(lCount), _
                            CStr(m_ViewOptions.Count)), m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' A new progress dialog is created for each run and carries out the training with the
        ' given caption and status text.
        frmDialog = New dlgProgress

        Try
            frmDialog.TrainExtraction( _
                        m_Project, _
                        FrmMainResources.frmMain_lng.CAPTION_PerformingExtractionTraining, _
                        FrmMainResources.frmMain_lng.STATUS_TrainFiles, _
                        Me)
        Catch ex As System.Exception
            ' The cursor is reset before the message box so the error shows with the normal
            ' cursor; execution then falls through to the save and refresh below.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
        End Try

        ' Called whether training succeeded or threw.
        OnSaveProject(False, "")

        'update the extraction training folder, if it currently is selected
        CtlFileLists.UpdateCurrentExtractionTrainingFolder()

        ' Covers the success path; after a failure the cursor was already reset in the Catch.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes the validation form of the given instance from the selected class after a Yes/No
    ''' confirmation. It does nothing when no class is selected or the answer is No.
    ''' </summary>
    Private Sub DeleteValidationForm(ByVal InstanceID As Integer)
        If m_SelectedClass Is Nothing Then Exit Sub
        If MsgBox(FrmMainResources.frmMain_lng.MESSAGE_DeleteValForm, MsgBoxStyle.YesNo, m_IOEM.MsgBoxTitle) = MsgBoxResult.Yes Then 'vhs13353
            m_SelectedClass.DeleteValidationForm(False, InstanceID)
            ' Re-inserting the selected class at the tree's current index refreshes its entry, so
            ' the deleted form no longer shows.
            InsertClassInformation(ClassTree, m_SelectedClass, ClassTree.ListIndex)
            ProjectModified()
        End If
    End Sub

    ''' <summary>
    ''' Folder counterpart of DeleteValidationForm: confirms, removes the folder validation panel,
    ''' refreshes the selected folder's tree entry and marks the project modified.
    ''' </summary>
    Private Sub OnDeleteFolderValidationPanel()
        If m_SelectedFolderDef Is Nothing Then Exit Sub
        If MsgBox(FrmMainResources.frmMain_lng.MESSAGE_DeleteValPanel, MsgBoxStyle.YesNo, m_IOEM.MsgBoxTitle) = MsgBoxResult.Yes Then
            m_SelectedFolderDef.DeleteFolderValidationPanel()
            InsertFolderInformation(FolderTree, m_SelectedFolderDef, FolderTree.ListIndex)
            ProjectModified()
        End If
    End Sub

    ''' <summary>
    ''' Opens the folder validation panel designer for the selected folder. The designer object is
    ''' created before the selection check, so it is also created when the method exits early.
    ''' </summary>
    Private Sub OnFolderValidationPanel()
        Dim frm As New Galtarix.Validation.Design.frmFolderValidationDesign

        If m_SelectedFolderDef Is Nothing Then Exit Sub

        ' in C++ the controls are created dynamically and I don't have to worry about it.
        ' here I have to close the script form!
        If m_Script.Visible Then
            m_Script.Close()
        End If

        'make sure no DLL was registered outside of Easy
        Galtarix.Validation.Main.Init(m_IOEM, "")
        ' Both the validation runtime and its designer module are initialised with the OEM object
        ' and an empty string before the designer starts.
        Galtarix.Validation.Design.modMain.Init(m_IOEM, "")

        ' Only a True result marks the project modified and resets the folder's script validation
        ' objects.
        If frm.Start(m_Project, m_SelectedFolderDef) = True Then
            'update the project
            ProjectModified()

            'set StatusInfo Reset
            m_SelectedFolderDef.InitScriptValidationObjects()
        End If

        ' Runs whatever the designer returned, so the folder's tree entry is always refreshed.
        InsertFolderInformation(FolderTree, m_SelectedFolderDef, FolderTree.ListIndex)
    End Sub

    ''' <summary>
    ''' Opens the validation form designer for one instance of the selected class. The designer gets
    ''' the XDoc of the document currently selected in the file lists, or Nothing when no document
    ''' is selected or it has no XDoc representation.
    ''' </summary>
    Private Sub DisplayValidationFormDesigner(ByVal InstanceID As Integer)
        Dim frm As New Galtarix.Validation.Design.frmValidationDesign()
        Dim xDoc As Galtarix.Cascade.XDoc.CscXDocument = Nothing
        If Not m_SelectedClass Is Nothing Then
            Dim docNode As CscDocNode = Me.CtlFileLists.DocNode
            If Not (docNode Is Nothing) Then
                ' DirectCast fails for a representation of any other type, while Nothing passes
                ' through and leaves xDoc as Nothing.
                Dim xDocNode As CscXDocNode = DirectCast(docNode.GetRepresentation("XDoc"), CscXDocNode)
                If Not (xDocNode Is Nothing) Then
                    xDoc = xDocNode.XDoc
                End If
            End If
            frm.RegRoot = REG_ROOT
            frm.RegSection = REG_SEC_SETTINGS
            'vhs11374
            frm.WindowState = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ValidationDesignWindowState", FormWindowState.Maximized))
            Dim lLeft As Integer = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ValidationDesignXPos", "0"))
            Dim lTop As Integer = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ValidationDesignYPos", "0"))
            frm.Location = New Point(lLeft, lTop)
            ' lLeft and lTop are reused here for width and height.
            lLeft = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ValidationDesignWidth", "0"))
            lTop = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ValidationDesignHeight", "0"))
            frm.Size = New Size(lLeft, lTop)
            ' The splitter defaults to 150 and grid alignment to True.
            frm.SplitterDistance = CInt(Registry.Instance.GetUserSettings(RegRoot, REG_SEC_SETTINGS, "ValidationDesignSplitterDist", "150"))
            frm.AlignToGrid = CBool(Registry.Instance.GetUserSettings(RegRoot, REG_SEC_SETTINGS, "ValidationDesignAlignToGrid", True))

            ' in C++ the controls are created dynamically and I don't have to worry about it.
            ' here I have to close the script form!
            If m_Script.Visible Then
                m_Script.Close()
            End If

            'make sure no DLL was registered outside of Easy
            Galtarix.Validation.Main.Init(m_IOEM, "")
            Galtarix.Validation.Design.modMain.Init(m_IOEM, "")

            ' A True result marks the project modified and resets the script validation objects of
            ' this instance only.
            If frm.ShowValDesign(m_Project, m_SelectedClass, xDoc, InstanceID) = True Then
                'update the project
                ProjectModified()

                'set StatusInfo Reset
                m_SelectedClass.InitScriptValidationObjects(InstanceID)
            End If

            ' Refreshes the class entry whether the designer reported changes or not.
            InsertClassInformation(ClassTree, m_SelectedClass, ClassTree.ListIndex)
        End If
    End Sub

    ''' <summary>
    ''' Runs document separation on the selected document, with bSeparate passed to DocSep, and
    ''' shows the result in a fresh separation viewer. Any viewer still held in m_SepViewer is
    ''' disposed first.
    ''' </summary>
    Private Sub DocSepDisplay(ByVal bSeparate As Boolean)

        Dim xDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim docNode As CscDocNode = Me.CtlFileLists.DocNode

        If docNode Is Nothing Then Exit Sub

        If Not m_SepViewer Is Nothing Then
            m_SepViewer.Dispose()
        End If

        ' The viewer becomes an owned form before DocSep runs. When DocSep returns Nothing, it is
        ' removed from the owned forms and disposed again.
        m_SepViewer = New frmSeparationViewer
        AddOwnedForm(m_SepViewer)

        Me.Cursor = Cursors.WaitCursor
        ' The wait cursor covers only the DocSep call, not the viewer display.
        xDoc = DocSep(docNode, bSeparate)
        Me.Cursor = Cursors.Default

        If Not xDoc Is Nothing Then
            m_SepViewer.Display(m_Project, xDoc, Me)
        Else
            RemoveOwnedForm(m_SepViewer)
            m_SepViewer.Dispose()
        End If
        ' Cleared in both branches. After a successful Display the viewer lives on as an owned
        ' form, but this field no longer refers to it, so the next call creates a new viewer
        ' without disposing it.
        m_SepViewer = Nothing
    End Sub

    ''' <summary>
    ''' Shows the separation benchmark window, creating it only when none exists or the previous one
    ''' was disposed.
    ''' </summary>
    Private Sub DocSepBenchmark()
        ' The benchmark window is made again once it was closed. As an owned form, it stays above the main window.
        If m_SepBenchmark Is Nothing OrElse m_SepBenchmark.IsDisposed Then
            m_SepBenchmark = New frmSeparationBenchmark
            AddOwnedForm(m_SepBenchmark)
        End If
        ' Its rows select the documents of the XFolder file list.
        SetFileListMode(DocViewerSource.DocViewerFromXFolder)
        ' Init runs on every call, so an existing benchmark window is re-initialised with the
        ' current file lists and project.
        m_SepBenchmark.Init(CtlFileLists, m_Project)
    End Sub

    ''' <summary>
    ''' Opens the interactive verification test for the loaded batch. Four checks run in order: text
    ''' batch, empty batch, invalid batch, folder level deeper than the project allows. The first
    ''' one that applies shows its message and stops.
    ''' </summary>
    Private Sub OnTestVerification()
        'vhs15029, vhs15157 No access to verification in case of text documents
        Dim lLevel As Integer
        Dim lMaxLevel As Integer
        Dim Left, Top As Integer

        If Not m_Project Is Nothing Then
            lMaxLevel = 0
            ' Finds the deepest folder level in the batch by visiting every folder by global
            ' index. For example, folders at levels 0, 1 and 2 give 2; if the project's
            ' GetMaxFolderLevel is 1, the level mismatch error is shown.
            For i As Integer = 0 To CtlFileLists.BatchView.XRootFolder.TotalFolders - 1
                lLevel = CtlFileLists.BatchView.XRootFolder.GetFolderByGlobalIndex(i).Level
                If lLevel > lMaxLevel Then
                    lMaxLevel = lLevel
                End If
            Next

            ' The bitwise And tests for the process-text flag among the combined init mode flags.
            If (CtlFileLists.BatchView.XRootFolder.InitMode And CscXFolderInitMode.eclXFolderInitProcessText) = CscXFolderInitMode.eclXFolderInitProcessText Then
                MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_TestWithTextDocuments, m_IOEM.MsgBoxTitle)
            ElseIf CtlFileLists.BatchView.XRootFolder.GetTotalDocumentCount = 0 Then
                MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_NoDocuments, m_IOEM.MsgBoxTitle)
            ElseIf Not CtlFileLists.BatchView.XRootFolder.Valid Then
                'vhs16748
                MessageBox.Show(FrmMainResources.frmMain_lng.ERROR_BatchNotValid, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf lMaxLevel > m_Project.GetMaxFolderLevel Then
                MessageBox.Show(FrmMainResources.frmMain_lng.ERROR_LevelMismatch, m_IOEM.MsgBoxTitle)
            Else

                ' The verification window is configured only when the field is Nothing. The
                ' Finally below disposes it and clears the field, so each test normally builds and
                ' configures a fresh window.
                If m_VerifyFolder Is Nothing Then

                    m_VerifyFolder = New Verification.frmVerifyFolder      'vrom15030
                    Verification.Main.Init(m_IOEM)
                    m_VerifyFolder.RegRoot = REG_ROOT
                    m_VerifyFolder.RegSection = REG_SEC_SETTINGS
                    m_VerifyFolder.SuiteName = m_IOEM.PlatformName
                    m_VerifyFolder.IntegratorName = m_IOEM.IntegratorName
                    m_VerifyFolder.WindowState = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestVerificationWindowState", FormWindowState.Maximized))
                    Left = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestVerificationXPos", "0"))
                    Top = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestVerificationYPos", "0"))
                    m_VerifyFolder.Location = New Point(Left, Top)
                    Left = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestVerificationWidth", "0"))
                    Top = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestVerificationHeight", "0"))
                    m_VerifyFolder.Size = New Size(Left, Top)
                    m_VerifyFolder.SplitterDistance = CInt(Registry.Instance.GetUserSettings(RegRoot, REG_SEC_SETTINGS, "TestVerificationSplitterDist", "150"))

                    ' A viewer width of -1 is the default when nothing is stored.
                    m_VerifyFolder.ViewerWidth = CInt(Registry.Instance.GetUserSettings(RegRoot, REG_SEC_SETTINGS, "TestVerificationViewerWidth", "-1"))

                    ' When IsWindowVisible reports false for the restored bounds, the window is
                    ' put into Normal state, moved to 0,0 and then maximized.
                    If Not IsWindowVisible(m_VerifyFolder) Then
                        m_VerifyFolder.WindowState = FormWindowState.Normal
                        m_VerifyFolder.Left = 0
                        m_VerifyFolder.Top = 0
                        m_VerifyFolder.WindowState = FormWindowState.Maximized
                    End If

                End If

                ' Set before Init so the dialog starts with the batch in verification mode; it is
                ' set back to Off after the dialog closes.
                CtlFileLists.BatchView.XRootFolder.InteractiveMode = CscInteractiveMode.eclXInteractiveVerification

                m_VerifyFolder.Init(CtlFileLists.BatchView.XRootFolder, m_Project)

                ' The current selection carries over in priority order: a selected page, then a
                ' document, then a folder. With none of these, the dialog opens without an
                ' explicit selection.
                If CtlFileLists.BatchView.GetObjectType = ObjectType.Page Then
                    m_VerifyFolder.SelectPage(CtlFileLists.BatchView.XDocInfo.GlobalIndex, CtlFileLists.BatchView.PageIndex)
                ElseIf Not CtlFileLists.BatchView.XDocInfo Is Nothing Then
                    m_VerifyFolder.SelectDocument(CtlFileLists.BatchView.XDocInfo.GlobalIndex)
                ElseIf Not CtlFileLists.BatchView.XFolder Is Nothing Then
                    m_VerifyFolder.SelectFolder(CtlFileLists.BatchView.XFolder.GlobalIndex)
                End If

                If Not m_VerifyFolder.Visible Then
                    If m_Script.Visible Then
                        m_Script.Close()
                    End If
                    Try
                        ' While the modal dialog is open, the toolbar is disabled and tool events
                        ' are ignored. Scripts run in verification mode and go back to testing
                        ' mode afterwards. If anything in this block throws, the error message is
                        ' shown and the same cleanup runs.
                        utmMain.Enabled = False
                        m_bIgnoreToolEvents = True
                        m_Project.ScriptExecutionMode = CscScriptExecutionMode.eclScriptVerification
                        ' Modal with this form as owner, so the code below runs only after the
                        ' dialog closes.
                        m_VerifyFolder.ShowDialog(Me)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        m_Project.ScriptExecutionMode = CscScriptExecutionMode.eclScriptTesting
                        ' Removed from the owned forms, disposed and cleared, so the next test run
                        ' creates a new window.
                        RemoveOwnedForm(m_VerifyFolder)
                        m_VerifyFolder.Dispose()
                        m_VerifyFolder = Nothing
                        utmMain.Enabled = True
                        m_bIgnoreToolEvents = False
                    End Try
                    CtlFileLists.BatchView.XRootFolder.InteractiveMode = CscInteractiveMode.eclXInteractiveOff
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the interactive validation test for the given form instance. It has the same text,
    ''' empty and folder level checks as verification, but no batch validity check. Before the
    ''' dialog it runs ValidateAll and Verify on the root folder if these have not been performed
    ''' yet.
    ''' </summary>
    Private Sub OnTestValidation(ByVal InstanceID As Integer)
        'vhs15029, vhs15157 No access to verification in case of text documents
        Dim lLevel As Integer
        Dim lMaxLevel As Integer
        Dim Left, Top As Integer

        If Not m_Project Is Nothing Then
            ' Without a root folder the method returns silently, before any message.
            If CtlFileLists.BatchView.XRootFolder Is Nothing Then Exit Sub

            If (CtlFileLists.BatchView.XRootFolder.InitMode And CscXFolderInitMode.eclXFolderInitProcessText) = CscXFolderInitMode.eclXFolderInitProcessText Then
                MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_TestWithTextDocuments, m_IOEM.MsgBoxTitle)
            ElseIf CtlFileLists.BatchView.XRootFolder.GetTotalDocumentCount = 0 Then
                MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_NoDocuments, m_IOEM.MsgBoxTitle)
            Else
                'vhs13177 Check max level - if too high, no access to validation
                lMaxLevel = 0
                ' Same deepest-level scan as in OnTestVerification; the result is compared to the
                ' project's maximum folder level.
                For i As Integer = 0 To CtlFileLists.BatchView.XRootFolder.TotalFolders - 1
                    lLevel = CtlFileLists.BatchView.XRootFolder.GetFolderByGlobalIndex(i).Level
                    If lLevel > lMaxLevel Then
                        lMaxLevel = lLevel
                    End If
                Next

                If lMaxLevel > m_Project.GetMaxFolderLevel Then
                    MessageBox.Show(FrmMainResources.frmMain_lng.ERROR_LevelMismatch, m_IOEM.MsgBoxTitle)
                Else
                    If m_ValidateFolder Is Nothing Then
                        m_ValidateFolder = New Galtarix.Validation.frmValidateFolder()
                        Galtarix.Validation.Main.Init(m_IOEM)
                        m_ValidateFolder.RegRoot = REG_ROOT
                        m_ValidateFolder.RegSection = REG_SEC_SETTINGS
                        'vhs11374
                        m_ValidateFolder.WindowState = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestValidationWindowState", FormWindowState.Maximized))
                        Left = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestValidationXPos", "0"))
                        Top = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestValidationYPos", "0"))
                        m_ValidateFolder.Location = New Point(Left, Top)
                        Left = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestValidationWidth", "0"))
                        Top = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "TestValidationHeight", "0"))
                        m_ValidateFolder.Size = New Size(Left, Top)
                        m_ValidateFolder.SplitterDistance = CInt(Registry.Instance.GetUserSettings(RegRoot, REG_SEC_SETTINGS, "TestValidationSplitterDist", "150"))

                        If Not IsWindowVisible(m_ValidateFolder) Then
                            m_ValidateFolder.WindowState = FormWindowState.Normal
                            m_ValidateFolder.Left = 0
                            m_ValidateFolder.Top = 0
                            m_ValidateFolder.WindowState = FormWindowState.Maximized
                        End If
                    End If

                    ' The level 0 folder definition is the root definition. Its fields are
                    ' initialised on the batch root folder before validation.
                    Dim folder As CscFolderDef = m_Project.FolderByLevel(0)
                    folder.InitializeFolderFieldsPreserve(CtlFileLists.BatchView.XRootFolder)
                    If Not CtlFileLists.BatchView.XRootFolder.ValidateAllPerformed Then
                        ' Access permissions are set to 0 for ValidateAll and Verify and restored
                        ' in the Finally even when either throws. The exception is rethrown, so
                        ' the method ends before the dialog is prepared.
                        Dim oldPermissions As UInteger = CtlFileLists.BatchView.XRootFolder.GetFolderAccessPermissions()
                        Try
                            CtlFileLists.BatchView.XRootFolder.SetFolderAccessPermissions(0UI)
                            folder.ValidateAll(CtlFileLists.BatchView.XRootFolder)
                            folder.Verify(CtlFileLists.BatchView.XRootFolder)
                        Catch ex As System.Exception
                            Throw
                        Finally
                            CtlFileLists.BatchView.XRootFolder.SetFolderAccessPermissions(oldPermissions)
                        End Try
                    End If

                    ' Validation mode is set before Init and back to Off after the dialog, or on
                    ' the CheckValidateAll failure paths.
                    CtlFileLists.BatchView.XRootFolder.InteractiveMode = CscInteractiveMode.eclXInteractiveValidation

                    ' Unlike verification, Init also receives the instance ID, so the dialog works
                    ' with that form instance.
                    m_ValidateFolder.Init(CtlFileLists.BatchView.XRootFolder, m_Project, InstanceID)

                    If CtlFileLists.BatchView.GetObjectType = ObjectType.Page Then
                        m_ValidateFolder.SelectPage(CtlFileLists.BatchView.XDocInfo.GlobalIndex, CtlFileLists.BatchView.PageIndex)
                        'vhs15046
                        Try
                            ' CheckValidateAll runs only when a page or document is selected. On
                            ' failure its message is shown and the method returns before the
                            ' dialog, with InteractiveMode set back to Off.
                            CheckValidateAll()
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            CtlFileLists.BatchView.XRootFolder.InteractiveMode = CscInteractiveMode.eclXInteractiveOff
                            Exit Sub
                        End Try
                    ElseIf Not CtlFileLists.BatchView.XDocInfo Is Nothing Then
                        ' Document selection runs the same CheckValidateAll check and failure
                        ' handling as the page branch.
                        m_ValidateFolder.SelectDocument(CtlFileLists.BatchView.XDocInfo.GlobalIndex)
                        'vhs15046
                        Try
                            CheckValidateAll()
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            CtlFileLists.BatchView.XRootFolder.InteractiveMode = CscInteractiveMode.eclXInteractiveOff
                            Exit Sub
                        End Try
                    ElseIf Not CtlFileLists.BatchView.XFolder Is Nothing Then
                        ' A folder selection skips CheckValidateAll and goes straight to the
                        ' dialog.
                        m_ValidateFolder.SelectFolder(CtlFileLists.BatchView.XFolder.GlobalIndex)
                    End If
                    'vhs15046 end

                    If Not m_ValidateFolder.Visible Then

                        If m_Script.Visible Then
                            m_Script.Close()
                        End If

                        Try
                            utmMain.Enabled = False
                            m_bIgnoreToolEvents = True
                            m_Project.ScriptExecutionMode = CscScriptExecutionMode.eclScriptValidation
                            ' Every validation runs either with instance 0 (master) or a defined instance
                            m_Project.SetScriptExecutionInstance(InstanceID)
                            ' Modal with this form as owner. Script execution mode returns to
                            ' testing in the Finally, whether the dialog closes normally or
                            ' throws.
                            m_ValidateFolder.ShowDialog(Me)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Finally
                            m_Project.ScriptExecutionMode = CscScriptExecutionMode.eclScriptTesting
                            RemoveOwnedForm(m_ValidateFolder)
                            m_ValidateFolder.Dispose()
                            m_ValidateFolder = Nothing
                            utmMain.Enabled = True
                            m_bIgnoreToolEvents = False
                        End Try
                        ' Reached only after the dialog path; leaves the batch out of interactive
                        ' mode for the main window.
                        CtlFileLists.BatchView.XRootFolder.InteractiveMode = CscInteractiveMode.eclXInteractiveOff
                    End If
                End If
            End If
        End If
    End Sub

End Class
