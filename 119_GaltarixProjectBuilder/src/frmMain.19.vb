' Handles part of the main project-builder form's work: it copies a validation form layout from
' one class to another, sizes the class tree columns, and checks the project before work
' continues. It also saves the toolbar layout, turns the project tools on or off as a group,
' switches the work mode from the mode toolbar, relays script-window callbacks and picks which
' help to show. EnableProjMenuItems and DisableProjMenuItems are paired: Disable sets every tool
' that Enable touches to off, and Enable restores each one from project settings. Every method
' reads shared form state: m_Project, m_SelectedClass, the ClassTree and FolderTree grids, the
' utmMain tools and the child edit controls.
Option Explicit On

Imports System.IO
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.ProjectBuilder.FrmMainResources

Partial Friend Class frmMain
   Inherits System.Windows.Forms.Form
   Implements Galtarix.Locator.IApplicationWindow, Galtarix.ProjectExtension.IApplication, IDisable

   ' Menu tags for class design


   Private Sub CopyFromClassAndInstance(ByVal oClass As CscClass, ByVal instance As Integer)
      ' Replaces the validation form of the given instance of the selected class with a layout
      ' copied from oClass. The user is asked first unless the current form is trivially empty;
      ' any answer other than Yes leaves everything unchanged.
      Dim iRC As DialogResult
      ' A form with one tab and no controls on it holds nothing to lose, so the replacement goes
      ' ahead without a prompt.
      If m_SelectedClass.LocalValidationForm(instance).ValidationTabs.Count = 1 AndAlso _
         CountControlsOnTab(m_SelectedClass.LocalValidationForm(instance).ValidationTabs.ItemByIndex(0)) = 0 Then
         iRC = DialogResult.Yes
      Else
         'Multiple class form !
         If m_Project.ValidationInstances = 1 Then
            iRC = MessageBox.Show(String.Format(frmMain_lng.MESSAGE_ClearValidationForm, oClass.Name, m_SelectedClass.Name), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
         Else
            ' Instances are zero-based here but shown one-based, so instance 0 appears to the user
            ' as 1.
            iRC = MessageBox.Show(String.Format(frmMain_lng.MESSAGE_ClearValidationFormInstance, oClass.Name, m_SelectedClass.Name, instance + 1), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
         End If
      End If

      If iRC = DialogResult.Yes Then
         ' The existing form is deleted before the copy so the copied layout lands on an empty
         ' form rather than being merged into the old one.
         m_SelectedClass.DeleteValidationForm(False, instance)
         With m_SelectedClass.LocalValidationForm(instance)
            .CopyLayoutFromClass(oClass.Name)
         End With
         ' The class node is rebuilt at the current list position so the tree shows the new
         ' layout, and the project is then marked modified.
         InsertClassInformation(ClassTree, m_SelectedClass, ClassTree.ListIndex)
         ProjectModified()
      End If
   End Sub

   ' method: change tree column style
   Private Sub ChangeClassTreeCols(ByVal nCol As Integer, ByVal nWidth As Integer)
      ' A width above zero shows the column and records the width in COL_Width. A width of zero or
      ' less hides the column and leaves the last recorded width in COL_Width untouched.
      With ClassTree
         .set_ColumnWidth(nCol, nWidth)
         If nWidth > 0 Then
            .set_ColumnStyle(nCol, Galtarix.Memphis.TreeGrid.TextStyleConstants.mpsTextStyleShowText)
            COL_Width(nCol) = nWidth
         Else
            .set_ColumnStyle(nCol, Galtarix.Memphis.TreeGrid.TextStyleConstants.mpsTextStyleNotVisible)
         End If
      End With
      ' adjust horizontal extent of tree so that it accomodates the widest nodes
      SetClassTreeColumnWidth()

      ClassTree.Refresh()
   End Sub

   ' method: set horizontal extent of tree so that it accomodates to the widest nodes in the tree
   Private Sub SetClassTreeColumnWidth()
      ' The scroll extent is the sum of all column widths plus 16 pixels per tree level plus 32.
      ' For example, columns of 200 and 100 with a deepest item level of 2 give 300 + 3*16 + 32 =
      ' 380.
      Dim iCol As Integer
      Dim SumWidth As Integer
      For iCol = 0 To ClassTree.Columns - 1
         ' Sum up all column widths
         SumWidth = SumWidth + ClassTree.get_ColumnWidth(iCol)
      Next iCol
      ' Set the visible areas horizontal scroll bar: size of columns + max level * 16 ( + 32 for good measure)
      ClassTree.HorizontalExtent = SumWidth + (GetMaxLevel() * 16) + 32
   End Sub

   ' method: get the number of levels in the class tree
   Private Function GetMaxLevel() As Integer
      ' Scans every item and returns the deepest ItemLevel plus one, so it counts levels from
      ' level 0. An empty tree still returns 1.
      Dim MaxLevel As Integer = 0
      Dim iItem As Integer
      For iItem = 0 To ClassTree.ListCount - 1
         If ClassTree.get_ItemLevel(iItem) > MaxLevel Then
            MaxLevel = ClassTree.get_ItemLevel(iItem)
         End If
      Next iItem
      Return MaxLevel + 1
   End Function

   ' method: check a class's project and class properties for validation while working on the project
   Private Function ValidateProject() As Boolean

      ' An unmodified project is accepted at once, so the edit controls are not flushed and the
      ' definition is not checked.
      If m_ProjModified = False Then
         Return True
      End If

      ' Receives the text from ValidateDefinition, which is then placed into the warning message.
      Dim sMessage As String = ""

      ' save field information changes in local form:
      CtlFieldDef.SaveChanges()
      ' Every edit control writes its pending changes into the project first, so
      ' ValidateDefinition checks what the user currently sees and not the last saved state.
      CtlFolderFieldDef.SaveChanges()
      CtlValidationRules.SaveChanges()
      CtlDocumentReviewRules.SaveChanges()
      CtlFolderValidationRules.SaveChanges()
      CtlDocReviewFolderRules.SaveChanges()
      CtlFileLists.SaveChanges()

      ' validate
      If m_Project.ValidateDefinition(sMessage) = False Then
         ' The resource text marks line breaks with the literal "CRLF", and these are replaced by
         ' real line breaks before display. Answering Yes accepts the invalid project and
         ' continues; any other answer returns False.
         Dim iRC As DialogResult = MessageBox.Show(Replace(String.Format(frmMain_lng.WARNING_ProjectInvalid, sMessage), "CRLF", ControlChars.CrLf), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
         If iRC <> DialogResult.Yes Then
            Return False
         End If
      End If

      Return True
   End Function

   ''' <summary>
   ''' Writes the customized toolbar layout as XML to ProjBuilderTB.dat in the application's startup
   ''' folder. FileMode.Create overwrites any earlier file.
   ''' </summary>
   Private Sub utmMain_AfterCustomizeDialogClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles utmMain.AfterCustomizeDialogClosed
      ' save toolbar layout
      Dim FileName As String = Application.StartupPath & "\ProjBuilderTB.dat"
      ' An error while opening or closing the file is caught by the outer handler and ignored, so
      ' the dialog closes with no message in that case.
      Try
         Dim File As New FileStream(FileName, FileMode.Create)
         File.Seek(0, SeekOrigin.Begin)

         ' save settings, guard against errors
         Try
            ' Only a failure while writing the XML produces a message; the stream is still closed
            ' afterwards.
            utmMain.SaveAsXml(File, True)
         Catch
            MessageBox.Show(Me, frmMain_lng.ERROR_Saving, frmMain_lng.ERROR_SaveError, _
               MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End Try

         File.Close()
      Catch
      End Try
   End Sub

   Private Sub LoadToolbarCustomSettings()
      ' restore toolbar layout
      ' currently not implemented
   End Sub


   ' method: disable/enable Project menu items
   Private Sub EnableProjMenuItems()
      'Disable viewer control buttons
      m_DocViewer.ActivateButtons(True)
      ' menu items
      utmMain.Tools("Validate License ...").SharedProps.Enabled = True
      ' Turns on every project tool. Some tools follow project settings rather than becoming
      ' simply enabled, so this needs a loaded m_Project, whose properties are read directly.
      utmMain.Tools("Validate Project").SharedProps.Enabled = True

      ' define fields and instructions - see properties

      'Project Toolbar
      utmMain.Tools("OCRSelectedDocuments").SharedProps.Enabled = True
      ' Recursive actions and folder actions act only on folder hierarchies, so they follow
      ' FolderingEnabled.
      utmMain.Tools("OCRSelectedDocumentsRecursive").SharedProps.Enabled = m_Project.FolderingEnabled

      utmMain.Tools("ClassifySelectedDocuments").SharedProps.Enabled = True
      utmMain.Tools("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = m_Project.FolderingEnabled
      utmMain.Tools("ExtractSelectedDocuments").SharedProps.Enabled = True
      utmMain.Tools("ProcessSelectedDocuments").SharedProps.Enabled = True
      utmMain.Tools("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = m_Project.FolderingEnabled

      utmMain.Tools("Perform Auto-Foldering").SharedProps.Enabled = m_Project.FolderingEnabled

      utmMain.Tools("ExtractSelectedFolders").SharedProps.Enabled = m_Project.FolderingEnabled

      utmMain.Tools("ExtractBatchFoldersRecursive").SharedProps.Enabled = m_Project.FolderingEnabled

      utmMain.Tools("ProcessBatch").SharedProps.Enabled = True

      utmMain.Tools("ClearInfoAll").SharedProps.Enabled = True

      ' extract table column testing: see CtlFieldView control

      ' test document separation -- enabled in ProjProperties
      utmMain.Tools("Test Document Separation").SharedProps.Enabled = m_Project.ActivateDocumentSeparation

      ' With no root folder in the file lists, both test tools stay disabled. With a root folder,
      ' they are enabled only when its InitMode is XIM_FolderDocWorkset.
      If CtlFileLists.XRootFolder Is Nothing = False Then
         ' test validation and verification tools are only activated if the project has no folders 
         ' additionally: validation configuration must not use folder/document verification
         Dim bEnable As Boolean = (CtlFileLists.XRootFolder.InitMode = (Cascade.XDoc.CscXDocInfoInitMode.XIM_FolderDocWorkset))
         EnableTestValidationTool(bEnable)
         EnableTestVerificationTool(bEnable)
      Else
         EnableTestValidationTool(False)
         EnableTestVerificationTool(False)
      End If

      ' update zone locations
      utmMain.Tools("UpgradeZoneLocs").SharedProps.Enabled = True

      ' Extraction Benchmark
      utmMain.Tools("ExtractionBenchmark").SharedProps.Enabled = True

      ' Train projects
      utmMain.Tools("TrainProject").SharedProps.Enabled = Not m_bProjectReadonly
      ' Training writes to the project, so these tools stay off while the project is read-only.
      utmMain.Tools("Train Classification").SharedProps.Enabled = Not m_bProjectReadonly
      utmMain.Tools("Train Extraction").SharedProps.Enabled = Not m_bProjectReadonly

      ' Modify the "Save Project" item in the File menu in both the Toolbar and the menu.    
      utmMain.Tools("SaveProject").SharedProps.Enabled = True
      utmMain.Tools("Save Project As...").SharedProps.Enabled = True
      utmMain.Tools("SaveasMailroomProject").SharedProps.Enabled = True

      'Project menu
      utmMain.Tools("Project").SharedProps.Enabled = True
      utmMain.Tools("Classification").SharedProps.Enabled = True
      utmMain.Tools("ProjProperties").SharedProps.Enabled = True
      utmMain.Tools("ProjectSettings").SharedProps.Enabled = True
      utmMain.Tools("ScriptVariables").SharedProps.Enabled = True
      utmMain.Tools("ScriptResources").SharedProps.Enabled = True

      ' Analyze menu
      utmMain.Tools("Result Matrix").SharedProps.Enabled = True
      ' This mode-toolbar key is also looked up in utmMain, so the tool must exist in both toolbar
      ' managers.
      utmMain.Tools(MENUKEY_MODE_RESULT_MATRIX).SharedProps.Enabled = True
      utmMain.Tools("OptimizeParameters").SharedProps.Enabled = True
      utmMain.Tools("Image Clustering").SharedProps.Enabled = True

      ' Window menu
      utmMain.Tools("ShowScript").SharedProps.Enabled = True
      utmMain.Tools("ShowDocumentViewer").SharedProps.Enabled = True
      utmMain.Tools("ChooseDetails").SharedProps.Enabled = True
      utmMain.Tools("AddClassNode").SharedProps.Enabled = True
      ' Enable Class Level Threshold menu item, condition: m_Project.ClassCount >= 1
      ' this should be done instead of utmMain.Tools("ClassLevelThresholds").SharedProps.Enabled = m_Project.ClassCount > 0 ==> crash!
      utmMain.Tools("ClassLevelThresholds").SharedProps.Enabled = IIf(Not m_Project Is Nothing AndAlso m_Project.ClassCount > 0, True, False)
   End Sub

   ' method: disable/enable Project menu items when modifying folder hierarchy
   Private Sub DisableProjMenuItems()
      ' Disable viewer control buttons
      m_DocViewer.ActivateButtons(False)

      ' menu items
      utmMain.Tools("Validate License ...").SharedProps.Enabled = False
      ' Sets to off every tool that EnableProjMenuItems sets, whatever the project settings are.
      ' Calling EnableProjMenuItems afterwards is what restores the state that depends on the
      ' project.
      utmMain.Tools("Validate Project").SharedProps.Enabled = False

      ' define fields and instructions - see properties

      'Project Toolbar
      utmMain.Tools("OCRSelectedDocuments").SharedProps.Enabled = False
      ' The recursive tools are turned off here even when foldering is enabled, unlike in
      ' EnableProjMenuItems.
      utmMain.Tools("OCRSelectedDocumentsRecursive").SharedProps.Enabled = False

      utmMain.Tools("ClassifySelectedDocuments").SharedProps.Enabled = False
      utmMain.Tools("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = False
      utmMain.Tools("ExtractSelectedDocuments").SharedProps.Enabled = False
      utmMain.Tools("ProcessSelectedDocuments").SharedProps.Enabled = False
      utmMain.Tools("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = False

      utmMain.Tools("Perform Auto-Foldering").SharedProps.Enabled = False

      utmMain.Tools("ExtractSelectedFolders").SharedProps.Enabled = False

      utmMain.Tools("ExtractBatchFoldersRecursive").SharedProps.Enabled = False

      utmMain.Tools("ProcessBatch").SharedProps.Enabled = False
      utmMain.Tools("ClearInfoAll").SharedProps.Enabled = False

      ' extract table column testing: see CtlFieldView control

      ' test validation and verification tools
      EnableTestValidationTool(False)
      EnableTestVerificationTool(False)

      ' test document separation -- enabled in ProjProperties
      utmMain.Tools("Test Document Separation").SharedProps.Enabled = False

      ' update zone locations
      utmMain.Tools("UpgradeZoneLocs").SharedProps.Enabled = False

      ' Extraction Benchmark
      utmMain.Tools("ExtractionBenchmark").SharedProps.Enabled = False

      ' Train projects
      utmMain.Tools("TrainProject").SharedProps.Enabled = False
      utmMain.Tools("Train Classification").SharedProps.Enabled = False
      utmMain.Tools("Train Extraction").SharedProps.Enabled = False

      ' Modify the "Save Project" item in the File menu in both the Toolbar and the menu. uses: newicons.bmp.    
      utmMain.Tools("SaveProject").SharedProps.Enabled = False
      utmMain.Tools("Save Project As...").SharedProps.Enabled = False
      utmMain.Tools("SaveasMailroomProject").SharedProps.Enabled = False

      'Project menu
      utmMain.Tools("Project").SharedProps.Enabled = False
      utmMain.Tools("Classification").SharedProps.Enabled = False
      utmMain.Tools("ProjProperties").SharedProps.Enabled = False
      utmMain.Tools("ProjectSettings").SharedProps.Enabled = False
      utmMain.Tools("ScriptVariables").SharedProps.Enabled = False
      utmMain.Tools("ScriptResources").SharedProps.Enabled = False

      ' Analyze menu
      utmMain.Tools("Result Matrix").SharedProps.Enabled = False
      utmMain.Tools(MENUKEY_MODE_RESULT_MATRIX).SharedProps.Enabled = False
      utmMain.Tools("OptimizeParameters").SharedProps.Enabled = False
      utmMain.Tools("Image Clustering").SharedProps.Enabled = False

      ' Window menu
      utmMain.Tools("ShowScript").SharedProps.Enabled = False
      utmMain.Tools("ShowDocumentViewer").SharedProps.Enabled = False
      utmMain.Tools("ChooseDetails").SharedProps.Enabled = False
      utmMain.Tools("AddClassNode").SharedProps.Enabled = False
      utmMain.Tools("ClassLevelThresholds").SharedProps.Enabled = False
   End Sub

   Private Sub utmMode_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmMode.ToolClick
      ' The table dialog is closed after every mode switch except a switch to extraction results,
      ' which keeps it open.
      Dim bHideTable As Boolean = True

      ' hide locator/instruction dialogs
      CtlFieldDef.HideCurrentPropDlg()
      CtlInstructions.HideInstructionProperties()

      Dim oButton As Infragistics.Win.UltraWinToolbars.StateButtonTool
      Select Case e.Tool.Key
         Case MENUKEY_MODE_CLASSIFICATION_RESULT
            ' Each mode's tool is looked up by the same key in utmMain and checked, so that
            ' manager must hold a state button under that key. The matching OnShow handler is then
            ' called with False.
            oButton = utmMain.Tools(e.Tool.Key)
            oButton.Checked = True
            OnShowClassificationResults(False)
         Case MENUKEY_MODE_EXTRACTION_DESIGN
            oButton = utmMain.Tools(e.Tool.Key)
            oButton.Checked = True
            OnShowExtractionDesign(False)
         Case MENUKEY_MODE_CLASSIFICATION_DESIGN
            oButton = utmMain.Tools(e.Tool.Key)
            oButton.Checked = True
            OnShowClassificationDesign(False)
         Case MENUKEY_MODE_EXTRACTION_RESULT
            oButton = utmMain.Tools(e.Tool.Key)
            oButton.Checked = True
            OnShowExtractionResults(False)
            bHideTable = False
         Case MENUKEY_MODE_VALIDATION_RULES
            oButton = utmMain.Tools(e.Tool.Key)
            oButton.Checked = True
            OnShowValidationRules(False)
         Case MENUKEY_MODE_DOCUMENTREVIEW_RULES
            oButton = utmMain.Tools(e.Tool.Key)
            oButton.Checked = True
            OnShowDocumentReviewRules(False)
      End Select

      ' A key that matches no case changes no mode, but the table dialog is still closed and the
      ' property dialogs are already hidden.
      If bHideTable Then
         CtlFieldView.CloseTableDialog()
      End If
   End Sub

#Region " Old toolbar icon management code "

   Private Sub utmMain_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmMain.BeforeToolbarListDropdown
      ' Cancelling this event stops the toolbar-list dropdown from opening on any of the three
      ' toolbar managers.
      e.Cancel = True
   End Sub

   Private Sub utmMode_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmMode.BeforeToolbarListDropdown
      e.Cancel = True
   End Sub

   Private Sub utmFileList_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmFileList.BeforeToolbarListDropdown
      e.Cancel = True
   End Sub

#End Region

#Region " Project related menus and toolbar actions "

   Private Sub OnDefineFields()
   End Sub

   Private Sub OnShowScript()
      ' In class mode this opens the script of the selected class, and in folder mode the script
      ' of the selected folder definition. An empty name is passed when nothing is selected.
      If m_TreeMode = TreeMode.TreeModeClass Then
         Dim sClass As String = ""
         If Not m_SelectedClass Is Nothing Then
            sClass = m_SelectedClass.Name
         End If
         m_Project.ShowScriptWindow(sClass)
      Else
         Dim sFolder As String = ""
         If Not m_SelectedFolderDef Is Nothing Then
            sFolder = m_SelectedFolderDef.Name
         End If
         m_Project.ShowFolderScriptWindow(sFolder)
      End If
   End Sub
#End Region

#Region " Callbacks from modProject and Script "

   Private Sub m_Project_DoEvents()
      ' Lets the form process pending window messages while the project is busy, so the UI can
      ' repaint and respond.
      Application.DoEvents()
   End Sub

   Private Sub m_Project_ShowScriptWindow()
      ' A script window that is already visible is only brought to the front, so a second
      ' ShowScriptWindow call is not made.
      If m_Script.Visible Then
         m_Script.BringToFront()
      Else
         m_Script.ShowScriptWindow(m_Project, Galtarix.Locator.modInfo.REG_ROOT)
      End If
   End Sub

   Private Sub m_Project_ScriptWindowClosed()
      If m_Script.Visible Then
         ' The script window is hidden rather than closed, so the same form instance can be shown
         ' again later.
         m_Script.Hide()
      End If
   End Sub

#End Region

   Private Sub m_Script_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles m_Script.FormClosing
      ' Returns focus to the main form when the script window starts to close.
      BringToFront()
   End Sub

   ''' <summary>
   ''' Any script change marks the project modified, even a change that leaves the script empty.
   ''' </summary>
   Private Sub m_Script_ScriptChanged(ByVal ClassName As String, ByVal bEmpty As Boolean, ByVal bIsClass As Boolean) Handles m_Script.ScriptChanged
      ' mark the project as changed
      ProjectModified()

      Dim iClassIndex As Integer
      ' update class or folder node "ScriptExists" flag
      If bIsClass Then
         If ClassName = "" Then
            ' this is the main script - always index 0
            iClassIndex = 0
            ' The script icon on the node is shown when the script is not empty and cleared when
            ' it is.
            SetClassScriptIcon(ClassTree, iClassIndex, Not bEmpty)
         Else
            iClassIndex = ClassTree.FindStringExact(0, 0, ClassName)
            SetClassScriptIcon(ClassTree, iClassIndex, Not bEmpty)
         End If
      Else
         ' Folder scripts are matched by name in the folder tree, and class scripts in the class
         ' tree.
         iClassIndex = FolderTree.FindStringExact(0, 0, ClassName)
         SetClassScriptIcon(FolderTree, iClassIndex, Not bEmpty)
      End If
   End Sub

   Private Sub m_Script_GetClassNameFromClassID(ByVal ClassId As Integer, ByRef sClassName As String) Handles m_Script.GetClassNameFromClassID
      ' A positive ID is a class. Zero or a negative ID is a folder level, negated, so -2 means
      ' level 2. A level above GetMaxFolderLevel gets a made-up name: for example, -5 with a
      ' maximum level of 3 gives "Folder5".
      If ClassId > 0 Then
         'This is a class
         sClassName = GetClassNameById(ClassId)
      Else
         ' Folder
         Dim Level As Integer = -ClassId
         If Level <= m_Project.GetMaxFolderLevel Then
            sClassName = m_Project.FolderByLevel(Level).Name
         Else
            sClassName = "Folder" & Level
         End If
      End If
   End Sub

   Private Sub ShowHelpContent()
      ' The first match wins: locator properties with focus, then the document viewer or benchmark
      ' dialog if its handle is the active window, then a visible result matrix. Web help is used
      ' only when none of these apply.
      Dim hWndActive As Integer = GetActiveWindow()

      ' Field & Instruction Locator Properties
      If Not CtlFieldDef Is Nothing AndAlso CtlFieldDef.LocatorPropertiesHasFocus Then
         CtlFieldDef.DisplayLocatorPropHelp()
         Exit Sub
      End If

      ' Document Viewer
      If Not m_DocViewer Is Nothing Then
         If hWndActive = m_DocViewer.Handle.ToInt32 Then
            m_DocViewer.InternalShowHelp()
            Exit Sub
         End If
      End If

      ' Extraction Benchmark
      If Not m_DlgExtractionBenchmark Is Nothing Then
         If hWndActive = m_DlgExtractionBenchmark.Handle.ToInt32 Then
            m_DlgExtractionBenchmark.InternalShowHelp()
            Exit Sub
         End If
      End If

      ' Result Matrix
      If Not CtlResultMatrix Is Nothing AndAlso CtlResultMatrix.Visible Then
         CtlResultMatrix.InternalShowHelp()
         Exit Sub
      End If

      ' fallback, if no control except the treeview are focused
      ShowWebHelp(1, "ProjectBuilder", GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", MsgBoxTitle)
   End Sub

   Private Function GetMajor(ByVal CultureString As String) As String
      ' InStr is one-based and returns 0 when there is no hyphen. With a hyphen, the first two
      ' characters are returned, so "de-DE" gives "de"; "fr" is returned unchanged.
      If InStr(CultureString, "-") > 0 Then
         Return CultureString.Substring(0, 2)
      Else
         Return CultureString
      End If
   End Function

   Private Function BrowseForFolder( _
      ByVal Title As String, _
      ByVal StartPath As String) As String

      FolderBrowserDialog.Description = Title
      FolderBrowserDialog.SelectedPath = StartPath

      ' Cancel returns an empty string, and any other dialog result returns the selected path.
      If FolderBrowserDialog.ShowDialog = DialogResult.Cancel Then
         Return ""
      Else
         Return FolderBrowserDialog.SelectedPath
      End If
   End Function

   Private Sub m_ViewerControl_NextDocPressed() Handles m_ViewerControl.NextDocPressed
      ' Viewer navigation is relayed to the file lists so their selection follows the document
      ' shown in the viewer.
      CtlFileLists.UpdateListsAfterNextDocClicked()
   End Sub

   Private Sub m_ViewerControl_PrevDocPressed() Handles m_ViewerControl.PrevDocPressed
      CtlFileLists.UpdateListsAfterPrevDocClicked()
   End Sub

   Private Sub m_ViewerControl_NextPagePressed(ByVal PageIndex As Integer) Handles m_ViewerControl.NextPagePressed
      ' The page index from the viewer is not passed on; the file lists update from their own
      ' state.
      CtlFileLists.UpdateListsAfterNextPageClicked()
   End Sub

   Private Sub m_ViewerControl_PrevPagePressed(ByVal PageIndex As Integer) Handles m_ViewerControl.PrevPagePressed
      CtlFileLists.UpdateListsAfterPrevPageClicked()
   End Sub

   Private Sub m_DocViewer_OnClassifyLines(ByVal RichTextBox As System.Windows.Forms.RichTextBox, ByRef ClassIds() As Integer) Handles m_DocViewer.OnClassifyLines
      ' The ClassIds array is passed on by reference to DoLinesClassify.
      DoLinesClassify(RichTextBox, ClassIds)
   End Sub

   Private Sub m_DocViewer_OnClassifyParagraphs(ByVal RichTextBox As System.Windows.Forms.RichTextBox) Handles m_DocViewer.OnClassifyParagraphs
      ' Paragraph classification uses the form-level thresholds m_MinConf and m_MinDist rather
      ' than values supplied by the viewer.
      DoParagraphClassify(RichTextBox, True, m_MinConf, m_MinDist)
   End Sub

   Private Sub m_DocViewer_OnClassifySelection(ByVal RichTextBox As System.Windows.Forms.RichTextBox) Handles m_DocViewer.OnClassifySelection
      OnClassifySelection(RichTextBox)
   End Sub

End Class
