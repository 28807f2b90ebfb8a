' Handles the folder tree and class tree commands of the main form: deleting, renaming, cutting
' and pasting classes, adding a template, and tracking whether the project has changed. The On*
' handlers read the selected row from FolderTree or ClassTree and ask for confirmation. They then
' call worker routines that change m_Project first, then the learnset of each view option that
' supports one, and finally the tree grid rows and selection. m_CurrentCutClass carries the cut
' class name from OnCutClass to OnPasteClass, and the PasteClass tool is enabled or disabled along
' with it. Class delete, paste and rename first show a save warning whose "don't ask again" choice
' is kept in registry user settings, then call CheckVersion, and stop if either is cancelled or
' fails.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.ProjectExtension
Imports Galtarix.ProjectBuilder.FrmMainResources
Imports Galtarix.Memphis.TreeGrid

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow
    Implements Galtarix.ProjectExtension.IApplication
    Implements IDisable

#Region "Private Members"

#End Region

#Region "Controls"

#End Region

#Region "Document and Folder Management"

    ''' <summary>
    ''' Only rows after the first can be deleted, so row 0 and no selection (-1) are ignored. The
    ''' folder is looked up by its displayed text. The two confirmation texts differ depending on
    ''' whether the folder has a child folder, but a Yes to either leads to the same DeleteFolder
    ''' call.
    ''' </summary>
    Private Sub OnDeleteFolder()

        If FolderTree.ListIndex > 0 Then
            Dim cscFolder As CscFolderDef
            Dim FolderName As String
            FolderName = FolderTree.CellText(FolderTree.ListIndex, 0)
            cscFolder = m_Project.FolderByName(FolderName)
            ' Check if folder has child folders give warning else compact warning
            If cscFolder.ChildFolder Is Nothing Then
                If MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.MESSAGE_DeleteFolder, FolderName), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    DeleteFolder(FolderName)
                End If
            Else
                If MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.MESSAGE_DeleteFolderWithChildren, FolderName), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    DeleteFolder(FolderName)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Starts editing the name of the selected folder in the tree
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnRenameFolder()
        ' Here the check is >= 0, so unlike delete, row 0 can also be put into edit mode.
        If FolderTree.ListIndex >= 0 Then FolderTree.StartEdit(FolderTree.ListIndex, 0)
    End Sub
    Private Sub OnFolderProperties()

        ' The dialog is created even when no folder is selected, and it is disposed in both cases.
        Dim NewFolderDlg As New dlgFolderOptions

        If Not (m_SelectedFolderDef Is Nothing) Then
            NewFolderDlg.ShowFolderOptionsDialog(m_SelectedFolderDef, Me.m_Project, Me)
        End If

        NewFolderDlg.Dispose()
    End Sub

    ''' <summary>
    ''' Searches column 0 from row 1 for the parent's name and inserts the new row directly below
    ''' it, one level deeper, with the new-class icon. For example, a parent at row 4, level 2 gives
    ''' a new row at 5, level 3. If the parent is not found, nothing is added.
    ''' </summary>
    Private Sub AddClassNodeInInvoiceMode(ByVal NewTemplateName As String, ByVal ParentClassName As String)

        Dim ParentIDX As Integer
        Dim NewIDX As Integer

        ParentIDX = ClassTree.FindStringExact(1, 0, ParentClassName)
        If (ParentIDX >= 0) Then
            NewIDX = ClassTree.InsertItem(ParentIDX + 1, NewTemplateName)
            ClassTree.set_ItemPicture(NewIDX, My.Resources.ClassNode_New_16_256.ToBitmap)
            ClassTree.set_ItemLevel(NewIDX, CShort(ClassTree.get_ItemLevel(ParentIDX) + 1))
        End If

    End Sub
    Private Sub DeleteFolder(ByRef FolderName As String)


        ' The project model is changed and marked modified before the tree row is looked up, so
        ' the warning below only concerns the tree display.
        Try

            Dim pFolder As CscFolderDef
            Dim index As Integer
            pFolder = m_Project.FolderByName(FolderName)
            ' The deletion goes through ParentFolder, so a folder with no parent raises here and
            ' ends in the Catch block.
            pFolder.ParentFolder.DeleteChildFolder()
            ProjectModified()

            ' update XRootFolder displayname in discview
            CtlFileLists.BatchView.UpdateFolderNaming()


            ' The search starts at row 1, column 0, so the first row is never matched.
            index = FolderTree.FindStringExact(1, 0, FolderName)
            If index = -1 Then
                MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.WARNING_FolderNotFound, FolderName), m_IOEM.MsgBoxTitle)
                Exit Sub
            End If


            FolderTree.DeleteDependents(index)
            FolderTree.RemoveItem(index)
            ' The caret is clamped to the new last row. For example, deleting row 5 of 6 leaves
            ' ListCount 5, and index 5 >= 4 becomes 4.
            If index >= FolderTree.ListCount - 1 Then index = FolderTree.ListCount - 1
            FolderTree.Selected(index) = True
            FolderTree.ListIndex = index
            ' Calling the caret handler directly refreshes the rest of the form as if the user had
            ' moved to the new row.
            FolderTree_CaretChange(FolderTree, New _IMpsTreeGridEvents_CaretChangeEvent(index))

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the selected class from the project, its learnsets and the class tree
    ''' and saves the project.
    ''' </summary>
    ''' <param name="className"></param>
    ''' <remarks></remarks>
    Private Sub DeleteClass(ByRef className As String)
        Dim bIsLSModified As Boolean = False
        Dim bAskedBefore As Boolean
        ' The setting is stored as CStr(CInt(True)), which is "-1", and CBool(-1) is True. The
        ' default "0" gives False, so the prompt appears until the user turns it off.
        bAskedBefore = CBool(CInt(Registry.Instance.GetUserSettings(modInfo.REG_ROOT, modInfo.REG_SEC_SETTINGS, "AskForSaveBeforeDelete", "0")))

        If (bAskedBefore = False) Then
            Dim dlg As New dlgNotAgain
            Dim s1 As String
            Dim s2 As String
            s1 = FrmMainResources.frmMain_lng.MESSAGE_MustSaveBecauseDelete
            s2 = FrmMainResources.frmMain_lng.CAPTION_AutoSaveProject

            ' bAskedBefore is read again after the dialog returns, and only a True value is
            ' written to the registry.
            If dlg.ShowNotAgain(Me, s2, s1, bAskedBefore) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            If (bAskedBefore = True) Then
                Registry.Instance.SaveUserSettings(modInfo.REG_ROOT, modInfo.REG_SEC_SETTINGS, "AskForSaveBeforeDelete", CStr(CInt(True)))
            End If
        End If

        'recheck version after the save project
        If (Me.CheckVersion() = False) Then
            Exit Sub
        End If

        Dim index As Integer
        Try
            ' The project and learnset changes use m_SelectedClass, while className is used only
            ' to find the tree row, so both must name the same class.
            If m_SelectedClass Is Nothing Then
                MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_NoClassSelected, m_IOEM.MsgBoxTitle)
                Exit Sub
            End If


            Dim iviewOpt As Integer
            Dim bDelFromXTC As Boolean
            Dim opt As clsViewOptions

            ' m_ViewOptions is indexed from 1. Every view option that supports a learnset has the
            ' class removed from it. Removal from the XTC is requested only under copy management,
            ' and one True result is enough to mark the learnsets modified.
            For iviewOpt = 1 To m_ViewOptions.Count()

                opt = CType(m_ViewOptions(iviewOpt), clsViewOptions)

                If (opt.bSupportLearnset = True) Then
                    If (opt.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy) Then
                        bDelFromXTC = True
                    Else
                        bDelFromXTC = False
                    End If
                    If (modClsTrainSet.DeleteClassFromLearnset(m_SelectedClass, opt.Learnset.RootDoc, bDelFromXTC, opt.LearnsetPath) = True) Then
                        bIsLSModified = True
                    End If
                End If

            Next

            ' Learnsets are processed while the class still exists in the project, and the project
            ' deletion follows.
            m_Project.DeleteClass(m_SelectedClass.Name)

            ' Views are cleaned only when at least one learnset reported a change.
            If bIsLSModified = True Then
                CleanAllViews(True)
            End If

            ' The project is saved at once; the save prompt above warned about this.
            SaveProject(m_Project.FileName)

            index = ClassTree.FindStringExact(1, 0, className)
            If index = -1 Then
                MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.WARNING_ClassNotFound, className), m_IOEM.MsgBoxTitle)
                Exit Sub
            End If


            ClassTree.DeleteDependents(index)
            ClassTree.RemoveItem(index)
            ' The caret is clamped to the last remaining row in the same way as in DeleteFolder.
            If index >= ClassTree.ListCount - 1 Then
                index = ClassTree.ListCount - 1
            End If
            ClassTree.Selected(index) = True
            ClassTree.ListIndex = index

            Call ClassTree_CaretChange(ClassTree, New _IMpsTreeGridEvents_CaretChangeEvent(index))

            CtlResultMatrix.RefreshResultMatrix()

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex)
        End Try
    End Sub

#Region "Class Cut/Paste"
    Private Sub OnCutClass()
        ' Only one class can be cut at a time: an earlier cut row is restored first. Nothing in
        ' the project changes until paste.
        If (ClassTree.ListIndex > 0) Then
            If Len(m_CurrentCutClass) > 0 Then
                Call Me.ResetCutClass(m_CurrentCutClass)
            End If
            m_CurrentCutClass = ClassTree.CellText(ClassTree.ListIndex, 0)
            ' The cut row is drawn grey. RGB(120,120,120) is 120 + 120*256 + 120*65536 = 7895160,
            ' which is converted to UInt32 for the grid.
            ClassTree.CellForeColor(ClassTree.ListIndex, 0) = System.Convert.ToUInt32(RGB(120, 120, 120))
            ClassTree.ItemPicture(ClassTree.ListIndex) = My.Resources.ClassNode_Cut_16_256.ToBitmap
            utmMain.Tools("PasteClass").SharedProps.Enabled = True
        End If
    End Sub
    Private Sub ResetCutClass(ByVal sClassName As String)
        Dim nIndex As Integer

        ' This search starts at row 0. The row goes back to black text and the icon that
        ' GetClassPicture chooses for the class. PasteClass is disabled only when the row is
        ' found.
        nIndex = ClassTree.FindStringExact(0, 0, sClassName)
        If (nIndex > -1) Then
            ClassTree.CellForeColor(nIndex, 0) = System.Convert.ToUInt32(RGB(0, 0, 0))
            'Getting class object for class name so that appropriate picture can be set based on class type.
            Dim classObj As CscClass = m_Project.ClassByName(sClassName)
            If classObj IsNot Nothing Then
                ClassTree.ItemPicture(nIndex) = GetClassPicture(classObj)
            End If
            utmMain.Tools("PasteClass").SharedProps.Enabled = False
        End If
    End Sub
    ' selected class tried to be inserted immediately after nDestIDx
    Private Sub OnPasteClass(Optional ByVal nDestIdx As Integer = -1)

        Dim ClassName As String
        Dim DestName As String

        Dim index As Integer
        Dim srcClass As CscClass
        Dim cscClassParent As CscClass
        Dim cscDestClass As CscClass
        Dim bAskedBefore As Boolean
        ' Uses the same registry pattern as delete, but with its own key, so each operation's
        ' prompt is turned off separately.
        bAskedBefore = CBool(CInt(Registry.Instance.GetUserSettings(modInfo.REG_ROOT, modInfo.REG_SEC_SETTINGS, "AskForSaveBeforePaste", "0")))
        If (bAskedBefore = False) Then
            Dim dlg As New dlgNotAgain
            Dim s1 As String
            Dim s2 As String
            Dim iRetval As Integer
            s1 = FrmMainResources.frmMain_lng.MESSAGE_MustSaveBecauseMove
            s2 = FrmMainResources.frmMain_lng.CAPTION_AutoSaveProject
            iRetval = dlg.ShowNotAgain(Me, s2, s1, bAskedBefore)

            ' Cancelling also gives the cut row its normal look back and disables PasteClass.
            If iRetval = System.Windows.Forms.DialogResult.Cancel Then
                If Len(m_CurrentCutClass) > 0 Then
                    Call Me.ResetCutClass(m_CurrentCutClass)
                End If
                Exit Sub
            End If
            If (bAskedBefore = True) Then
                Registry.Instance.SaveUserSettings(modInfo.REG_ROOT, modInfo.REG_SEC_SETTINGS, "AskForSaveBeforePaste", CStr(CInt(True)))
            End If
        End If

        'recheck version after the save project
        If (Me.CheckVersion() = False) Then
            Exit Sub
        End If


        ' With nothing cut, paste only disables its own tool.
        If Len(m_CurrentCutClass) = 0 Then

            utmMain.Tools("PasteClass").SharedProps.Enabled = False

        Else

            If nDestIdx = -1 Then
                nDestIdx = ClassTree.ListIndex
            End If

            srcClass = m_Project.ClassByName(m_CurrentCutClass)
            ' The old parent is captured before MoveClass so that the learnset move receives both
            ' the old and the new parent.
            cscClassParent = srcClass.ParentClass

            ' Row 0 or no row gives an empty destination name and a Nothing destination class.
            ' Otherwise, pasting onto the cut class itself, or onto a class for which IsChild
            ' reports true, is refused.
            If nDestIdx > 0 Then
                DestName = ClassTree.CellText(nDestIdx, 0)
                cscDestClass = m_Project.ClassByName(DestName)

                If m_CurrentCutClass = DestName Then
                    MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_CutClass, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If

                If (modMain.IsChild(srcClass, cscDestClass) = True) Then
                    MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_CutClassParent, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If
            Else
                DestName = ""
                cscDestClass = Nothing
            End If

            Try
                m_Project.MoveClass(m_CurrentCutClass, DestName)
            Catch ex As Exception
                ' If MoveClass fails, the message is shown and the cut state is left as it was.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                Exit Sub
            End Try

            ' Only learnsets under copy management are updated, and only after the project model
            ' has been moved.
            For iviewOpt As Integer = 1 To m_ViewOptions.Count
                'Multiple learnset. Moving class inside all learnsets.
                Dim opt As clsViewOptions

                opt = CType(m_ViewOptions.Item(iviewOpt), clsViewOptions)

                If (opt.bSupportLearnset = True And opt.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy) Then
                    modClsTrainSet.MoveClassInsideLearnset(srcClass, cscClassParent, cscDestClass, opt.Learnset.RootDoc, opt.LearnsetPath, m_Project)
                End If

            Next

            ' The tree is rebuilt, so earlier row indices no longer apply. The destination is
            ' found again by name from row 0. With an empty destination, the current ListIndex
            ' decides which class is selected.
            UpdateClassTree()

            If Len(DestName) > 0 Then
                index = ClassTree.FindStringExact(0, 0, DestName)
                ClassTree.ListIndex = index
                ClassTree.Selected(index) = True
            End If

            ClassName = ClassTree.CellText(ClassTree.ListIndex, 0)

            srcClass = m_Project.ClassByName(ClassName)
            SelectClass(srcClass)

            utmMain.Tools("PasteClass").SharedProps.Enabled = False

            ' The cut name is cleared before the project and all views are saved.
            m_CurrentCutClass = ""

            SaveProject(m_Project.FileName)
            SaveAllViews()
        End If

    End Sub
#End Region
    Private Sub OnDeleteClass()
        If ClassTree.ListIndex > 0 Then
            Dim className As String
            className = ClassTree.CellText(ClassTree.ListIndex, 0)
            If MessageBox.Show(String.Format(frmMain_lng.MESSAGE_DeleteClass, className), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' DeleteClass can return early without deleting, which is why the cut name is
                ' checked against the project afterwards.
                DeleteClass(className)
                ' The cut name is cleared only when the cut class no longer exists in the project.
                If Len(m_CurrentCutClass) > 0 AndAlso m_Project.ClassByName(m_CurrentCutClass) Is Nothing Then
                    m_CurrentCutClass = "" 'is deleted
                    utmMain.Tools("PasteClass").SharedProps.Enabled = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False if the prompt is cancelled, the version check fails or the project rename
    ''' throws, and True otherwise. Copy-managed learnsets get the class object under its new name
    ''' together with the old name. Unlike delete and paste, the project is only marked modified,
    ''' not saved.
    ''' </summary>
    Private Function RenameClass(ByRef OldClassName As String, ByRef NewClassName As String) As Boolean
        Dim index As Integer
        Dim bAskedBefore As Boolean
        bAskedBefore = CBool(CInt(Registry.Instance.GetUserSettings(modInfo.REG_ROOT, modInfo.REG_SEC_SETTINGS, "AskForSaveBeforeRename", "0")))

        If (bAskedBefore = False) Then
            Dim dlg As New dlgNotAgain
            Dim s1 As String
            Dim s2 As String
            s1 = frmMain_lng.MESSAGE_MustSaveBecauseRename
            s2 = frmMain_lng.CAPTION_AutoSaveProject

            If dlg.ShowNotAgain(Me, s2, s1, bAskedBefore) = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            If (bAskedBefore = True) Then
                Registry.Instance.SaveUserSettings(modInfo.REG_ROOT, modInfo.REG_SEC_SETTINGS, "AskForSaveBeforeRename", CStr(CInt(True)))
            End If
        End If

        'recheck version after the save project
        If (Me.CheckVersion() = False) Then
            Return False
        End If

        Try
            m_Project.RenameClass(OldClassName, NewClassName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Return False
        End Try

        Dim iviewOpt As Integer
        Dim opt As clsViewOptions

        For iviewOpt = 1 To m_ViewOptions.Count()
            opt = CType(m_ViewOptions(iviewOpt), clsViewOptions)
            If (opt.bSupportLearnset = True And opt.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy) Then
                modClsTrainSet.RenameClassInsideLearnset(m_Project.ClassByName(NewClassName), OldClassName, opt.Learnset.RootDoc, opt.LearnsetPath, m_Project)
            End If
        Next
        RenameExtractionTrainingPath(m_Project, OldClassName, NewClassName)
        Call ProjectModified()
        index = ClassTree.FindStringExact(0, 0, OldClassName)
        ' index > 0 leaves row 0 unchanged even when it matches.
        If index > 0 Then ClassTree.set_CellText(index, 0, NewClassName)

        RenameClass = True

    End Function

    ''' <summary>
    ''' Unlike RenameClass, there is no save prompt or version check here. A failure in the project
    ''' rename returns False before anything else changes.
    ''' </summary>
    Private Function RenameFolder(ByVal OldFolderName As String, ByVal NewFolderName As String) As Boolean

        Dim index As Integer

        Try
            m_Project.RenameFolder(OldFolderName, NewFolderName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Return False
        End Try

        ' update XRootFolder displayname in discview
        If Not (CtlFileLists.XRootFolder Is Nothing) Then
            Dim pFolder As CscFolderDef
            pFolder = m_Project.FolderByName(NewFolderName)
            ' Only a level-0 folder's new name is copied to the XRootFolder display name.
            If pFolder.Level = 0 Then
                CtlFileLists.XRootFolder.Displayname = pFolder.Name
            End If
        End If

        Call ProjectModified()
        index = FolderTree.FindStringExact(0, 0, OldFolderName)
        ' As with classes, the text of row 0 is never rewritten here.
        If index > 0 Then FolderTree.set_CellText(index, 0, NewFolderName)

        RenameFolder = True

    End Function

    Private Sub OnRenameClass()

        ' A pending cut loses its grey marking before editing starts, so the edited row shows its
        ' normal icon.
        If Len(m_CurrentCutClass) > 0 Then
            Call Me.ResetCutClass(m_CurrentCutClass)
        End If
        If (ClassTree.ListIndex > 0) Then

            ClassTree.StartEdit(ClassTree.ListIndex, 0)
        End If
    End Sub


    Private Sub AddTemplate()
        Dim NewClass As CscClass

        NewClass = m_Project.BaseClasses.Item(1)

        ' The counter starts at 1 and rises until no class has that name. For example, if the
        ' names ending in 1 and 2 exist, the new template gets 3.
        Dim iCt As Integer
        iCt = 1
        Dim newTemplateName As String

        newTemplateName = frmMain_lng.NAME_NewTemplate & iCt.ToString
        Do While m_Project.ClassByName(newTemplateName) IsNot Nothing
            iCt = iCt + 1
            newTemplateName = frmMain_lng.NAME_NewTemplate & iCt.ToString
        Loop

        UltraExplorerBar1.Groups.Item("Templates").Items.Add(newTemplateName, newTemplateName)

        ' The flags are set before Rename puts the new item into edit mode.
        m_bAddClass = True
        m_bEscapePressed = False

        If (UltraExplorerBar1.Groups.Item("Templates").Selected = False) Then
            UltraExplorerBar1.Groups.Item("Templates").Selected = True
        End If

        UltraExplorerBar1.Groups.Item("Templates").Items.Item(newTemplateName).Rename()

    End Sub

    Private Sub CheckLoadWarnings()
        ' Check for Warnings and display warning dialog if appropriate.
        If m_Project Is Nothing Then
            Exit Sub
        End If

        If m_Project.GetWarningCount = 0 Then
            Exit Sub
        End If

        Dim dlg As New frmWarnings
        dlg.Start(m_Project, Me)
        dlg.Dispose()

    End Sub

#End Region


#Region "Window Management Subs"


    Public Sub OnExit()
        Me.Close()
    End Sub
    Public Sub ProjectModified()
        ' Read-only projects are never marked modified.
        If m_Project.ReadOnly Then
            Exit Sub
        End If
        m_ProjModified = True
        DisplayAppTitle(m_Project.FileName, m_Project.ReadOnly)
        ' The title is redrawn by DisplayAppTitle, and then one asterisk is appended unless the
        ' last character already is one.
        If Mid(Me.Text, Len(Me.Text)) <> "*" Then Me.Text = Me.Text & "*"
    End Sub
    Private Sub ProjectNotModified()

        m_ProjModified = False

        ' The title is cut before its last asterisk. For example, "Proj*" has InStrRev 5, and
        ' Mid(…, 1, 4) gives "Proj". Anything after that asterisk is dropped too.
        If InStr(Me.Text, "*") > 0 Then
            Me.Text = Mid(Me.Text, 1, InStrRev(Me.Text, "*") - 1)
        End If

    End Sub
#End Region

End Class
