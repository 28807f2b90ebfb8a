' Routes every command from the main Infragistics toolbar and menu manager to the form's handler
' routines, using the clicked tool's key string. Fixed keys call one handler each. Numbered keys
' such as RecentProj0 to RecentProj9 and Col_1 to Col_6 map to a slot index or a class-tree
' column. Validation-form and class-copy tools are recognised by key prefix instead, and their
' index is parsed from the rest of the key. Any exception from a handler is caught at the end of
' the dispatch and reported to the user. GetInstance asks the user to choose a validation instance
' when a command cannot pick one by itself.
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Cascade.AxStat
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.OEM
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.WinWrapBasic
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow, IApplication, IDisable

#Region "Declarations"

    'Toolbar/Menu keys for switching Modes

#End Region



#Region "Command Handling"



    ''' <summary>
    ''' Handles each ToolClick raised by utmMain. The whole method is a single Select Case on
    ''' e.Tool.Key, so a tool only works if its key matches one of these literals or constants, or
    ''' one of the prefixes tested under Case Else.
    ''' </summary>
    Private Sub utmMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmMain.ToolClick
        ' While m_bIgnoreToolEvents is True, every click is dropped before any handler runs, so
        ' tool states can be changed from code without starting commands.
        If (m_bIgnoreToolEvents = True) Then Exit Sub

        ' One Try covers the whole dispatch, so an exception from any handler lands in the Catch
        ' at the end of this method and does not escape the event.
        Try

            Select Case e.Tool.Key
                Case "PrevDoc"
                    CtlFileLists.UpdateListsAfterPrevDocClicked()
                Case "NextDoc"
                    CtlFileLists.UpdateListsAfterNextDocClicked()
                Case "Validate License ..."
                    Call OnValidateLicense()
                Case "Validate Project"
                    Call OnValidateProject()
                Case "NewProject"
                    Call OnNewProject()
                Case "New Invoice Project..."
                    Call OnNewInvoiceProject()
                Case "OpenProject"
                    Call OnLoadProject()
                Case "SaveProject"
                    ' Both save commands run only when ValidateProject returns True; if it returns
                    ' False, nothing is saved.
                    If ValidateProject() Then
                        Call OnSaveProject(False, "")
                    End If
                Case "Save Project As..."
                    If ValidateProject() Then
                        Call OnSaveProjectAs()
                    End If
                ' The ten recent-project slots are encoded in the key suffix, so RecentProj0 to
                ' RecentProj9 become OnRecentProj(0) to OnRecentProj(9); a key beyond these ten
                ' matches none of these cases.
                Case "RecentProj0"
                    OnRecentProj(0)
                Case "RecentProj1"
                    OnRecentProj(1)
                Case "RecentProj2"
                    OnRecentProj(2)
                Case "RecentProj3"
                    OnRecentProj(3)
                Case "RecentProj4"
                    OnRecentProj(4)
                Case "RecentProj5"
                    OnRecentProj(5)
                Case "RecentProj6"
                    OnRecentProj(6)
                Case "RecentProj7"
                    OnRecentProj(7)
                Case "RecentProj8"
                    OnRecentProj(8)
                Case "RecentProj9"
                    OnRecentProj(9)
                Case "Open Test Folder"
                    ' Passes the cursor position in screen coordinates at the moment of the click
                    ' (Control.MousePosition), not a position relative to this form.
                    Call OnLoadTestFolder(MousePosition.X, MousePosition.Y)
                ' Recent test folders follow the same scheme as recent projects: RecentFolder0 to
                ' RecentFolder9 map to slot indexes 0 to 9.
                Case "RecentFolder0"
                    OnRecentTestFolder(0)
                Case "RecentFolder1"
                    OnRecentTestFolder(1)
                Case "RecentFolder2"
                    OnRecentTestFolder(2)
                Case "RecentFolder3"
                    OnRecentTestFolder(3)
                Case "RecentFolder4"
                    OnRecentTestFolder(4)
                Case "RecentFolder5"
                    OnRecentTestFolder(5)
                Case "RecentFolder6"
                    OnRecentTestFolder(6)
                Case "RecentFolder7"
                    OnRecentTestFolder(7)
                Case "RecentFolder8"
                    OnRecentTestFolder(8)
                Case "RecentFolder9"
                    OnRecentTestFolder(9)
                Case "Exit"
                    Me.Close()
                Case "ProjProperties"
                    Call OnProjectProperties()
                Case "ScriptVariables"
                    Call OnScriptVariables()
                Case "ScriptResources"
                    Call OnScriptResources()
                Case "AddClassNode"
                    Call OnAddClass()
                Case "RenameClass"
                    Call OnRenameClass()
                Case "DeleteClass"
                    Call OnDeleteClass()
                Case "CutClass"
                    Call OnCutClass()
                Case "PasteClass"
                    Call OnPasteClass(-1)
                Case "DefineFields"
                    Call OnDefineFields()
                Case "ClassProperties"
                    Call OnClassProperties()
                Case "ClassLevelThresholds"
                    Call OnClassLevelThresholds()
                Case "AddFolder"
                    Call OnAddFolder()
                Case "RenameFolder"
                    Call OnRenameFolder()
                Case "DeleteFolder"
                    Call OnDeleteFolder()
                Case "FolderProperties"
                    Call OnFolderProperties()
                Case "Design Folder Validation Panel..."
                    Call OnFolderValidationPanel()
                Case "Delete Folder Validation Panel..."
                    Call OnDeleteFolderValidationPanel()
                ' This mode tool is a StateButtonTool, and its Checked state after the click
                ' decides the action: unchecked hides the result matrix, checked shows it.
                Case MENUKEY_MODE_RESULT_MATRIX
                    Dim m As StateButtonTool = DirectCast(utmMain.Tools(MENUKEY_MODE_RESULT_MATRIX), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    If (m.Checked = False) Then
                        OnHideMatrix(False)
                    Else
                        OnShowMatrix()
                    End If
                Case MENUKEY_MODE_CLASSIFICATION_RESULT
                    Call OnShowClassificationResults(True)
                Case MENUKEY_MODE_EXTRACTION_RESULT
                    Call OnShowExtractionResults(True)
                Case MENUKEY_MODE_CLASSIFICATION_DESIGN
                    Call OnShowClassificationDesign(True)
                Case MENUKEY_MODE_EXTRACTION_DESIGN
                    Call OnShowExtractionDesign(True)
                Case MENUKEY_MODE_VALIDATION_RULES
                    Call OnShowValidationRules(True)
                Case MENUKEY_MODE_DOCUMENTREVIEW_RULES
                    Call OnShowDocumentReviewRules(True)
                ' These keys only switch the file list to another document source; the chosen
                ' DocViewerSource value decides which set of documents the list shows.
                Case "TrainingSet"
                    SetFileListMode(DocViewerSource.DocViewerFromTrainset)
                Case "SelectionList"
                    SetFileListMode(DocViewerSource.DocViewerFromSelection)
                Case "Training Set (Extraction)"
                    SetFileListMode(DocViewerSource.DocViewerFromExtrationTrainset)
                Case "My New Samples"
                    SetFileListMode(DocViewerSource.DocViewerFromMyNewSamples)
                Case "TestFolder"
                    SetFileListMode(DocViewerSource.DocViewerFromXFolder)
                Case "Text"
                    Call OnViewText()
                Case "Image"
                    Call OnViewImage()
                Case "ResultMatrix"
                    Call OnShowMatrix()
                Case "ShowScript"
                    Call OnShowScript()
                Case "ShowDocumentViewer"
                    Call OnShowDocViewer()
                Case "ChooseDetails"
                ' ChooseDetails has an empty case, so clicking it does nothing and does not reach
                ' the Unhandled Tool message. Col_1 to Col_6 each toggle one class-tree column. A
                ' checked tool restores the width stored in COL_Width for that column, and an
                ' unchecked tool passes 0 to hide it. For example, unchecking Col_3 calls
                ' ChangeClassTreeCols(COL_NOLEARNDOCS, 0).
                Case "Col_" & 1
                    Dim t As StateButtonTool = DirectCast(utmMain.Tools("Col_" & 1), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    Dim iCurrentWidth As Integer

                    If (t.Checked = True) Then
                        iCurrentWidth = COL_Width(COL_SCRIPT)
                    Else
                        iCurrentWidth = 0
                    End If

                    ChangeClassTreeCols(COL_SCRIPT, iCurrentWidth)

                ' Col_2 controls the COL_VALFORM_CLASS column, using the same checked-width and
                ' unchecked-zero rule as Col_1.
                Case "Col_" & 2
                    Dim t As StateButtonTool = DirectCast(utmMain.Tools("Col_" & 2), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    Dim iCurrentWidth As Integer

                    If (t.Checked = True) Then
                        iCurrentWidth = COL_Width(COL_VALFORM_CLASS)
                    Else
                        iCurrentWidth = 0
                    End If

                    ChangeClassTreeCols(COL_VALFORM_CLASS, iCurrentWidth)

                ' Col_3 controls the COL_NOLEARNDOCS column.
                Case "Col_" & 3
                    Dim t As StateButtonTool = DirectCast(utmMain.Tools("Col_" & 3), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    Dim iCurrentWidth As Integer

                    If (t.Checked = True) Then
                        iCurrentWidth = COL_Width(COL_NOLEARNDOCS)
                    Else
                        iCurrentWidth = 0
                    End If
                    ChangeClassTreeCols(COL_NOLEARNDOCS, iCurrentWidth)

                ' Col_4 controls the COL_DEFFIELDS column.
                Case "Col_" & 4
                    Dim t As StateButtonTool = DirectCast(utmMain.Tools("Col_" & 4), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    Dim iCurrentWidth As Integer

                    If (t.Checked = True) Then
                        iCurrentWidth = COL_Width(COL_DEFFIELDS)
                    Else
                        iCurrentWidth = 0
                    End If
                    ChangeClassTreeCols(COL_DEFFIELDS, iCurrentWidth)

                ' Col_5 controls the COL_FIELDCOUNT column.
                Case "Col_" & 5
                    Dim t As StateButtonTool = DirectCast(utmMain.Tools("Col_" & 5), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    Dim iCurrentWidth As Integer

                    If (t.Checked = True) Then
                        iCurrentWidth = COL_Width(COL_FIELDCOUNT)
                    Else
                        iCurrentWidth = 0
                    End If
                    ChangeClassTreeCols(COL_FIELDCOUNT, iCurrentWidth)

                ' Col_6 controls the COL_CLASSID column.
                Case "Col_" & 6
                    Dim t As StateButtonTool = DirectCast(utmMain.Tools("Col_" & 6), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    Dim iCurrentWidth As Integer

                    If (t.Checked = True) Then
                        iCurrentWidth = COL_Width(COL_CLASSID)
                    Else
                        iCurrentWidth = 0
                    End If
                    ChangeClassTreeCols(COL_CLASSID, iCurrentWidth)

                Case "TrainProject"
                    Call TrainProject()
                Case "Train Classification"
                    TrainClassification()
                Case "Train Extraction"
                    Call TrainExtraction()
                Case "OptimizeParameters"
                    Call OnOptimizeParams()
                Case "OCRSelectedDocuments"
                    ' OCR of the selection always uses the project's default recognition profile
                    ' id; the recursive variant differs only in passing True.
                    OnOCRSelectedItems(False, m_Project.RecogProfiles.DefaultProfileIdPr)
                Case "OCRSelectedDocumentsRecursive"
                    Call OnOCRSelectedItems(True, m_Project.RecogProfiles.DefaultProfileIdPr)
                Case "ClassifySelectedDocuments"
                    Call OnClassifySelectedItems(False)
                Case "ClassifySelectedDocumentsRecursive"
                    Call OnClassifySelectedItems(True)
                Case "ExtractSelectedDocuments"
                    ' Document extraction and folder extraction share OnExtractSelectedItems and
                    ' differ only in the object type they pass: Document here, Batch for
                    ' ExtractSelectedFolders.
                    Call OnExtractSelectedItems(False, BatchEditing.ObjectType.Document)
                Case "ProcessSelectedDocuments"
                    Call OnProcessSelectedItems(False)
                Case "ProcessSelectedDocumentsRecursive"
                    Call OnProcessSelectedItems(True)
                Case "Perform Auto-Foldering"
                    OnPerformAutoFoldering()
                Case "ExtractSelectedFolders"
                    Call OnExtractSelectedItems(False, BatchEditing.ObjectType.Batch)
                Case "ExtractBatchFoldersRecursive"
                    Call OnExtractBatchFoldersRecursive()
                Case "ProcessBatch"
                    Call OnProcessBatch()
                Case "Configure"
                    Call OnConfigureScriptEvents()
                Case "TestScriptRuntimeEvents"
                    Call OnExecuteScriptEvents()
                Case "ClearInfoAll"
                    Call OnClearInfo()
                Case "TrainingResultMatrix"
                    OnTSResultMatrix()
                Case "ReferenceResultMatrixHierarchical"
                    OnRefSetResultMatrix(True)
                Case "ReferenceResultMatrixNonHierarchical"
                    OnRefSetResultMatrix(False)
                Case "ProjectSettings"
                    OnProjectSettings("General", True)
                ' ClassDropCtxMenu has an empty case, so clicking it does nothing and does not
                ' reach the Unhandled Tool message. The commands below it all act on files already
                ' dropped on a class, and each chooses which training set receives them.
                Case "ClassDropCtxMenu"
                Case "Use for layout classification"
                    DropFilesToLearnset(FileDropMode.FileDropModeImageOnly)
                Case "Use for context classification"
                    DropFilesToLearnset(FileDropMode.FileDropModeTextOnly)
                Case "Use for both classification types"
                    DropFilesToLearnset(FileDropMode.FileDropModeBoth)
                Case "Use for Extraction"
                    DropFileToExtractionLearnset(False, False)
                ' Cancelling the drop clears the pending state. The class id is reset to 0, and
                ' ReDim(0) leaves the file-name array with a single element at index 0 while
                ' discarding the old names.
                Case "ClassDropCancel"
                    m_DropClassId = 0
                    ReDim m_AddToTrainSetFilenames(0)
                Case "XDoc Keyword Filter"
                ' XDoc Keyword Filter, just above, has an empty case, so clicking it does nothing
                ' and does not reach the Unhandled Tool message.
                Case "Image Clustering"
                    StartImageClustering()
                Case "Calculator"
                    ' This inner Try means a failed calculator launch shows a simple message box
                    ' with the OEM title, instead of the detailed error dialog used by the outer
                    ' Catch.
                    Try
                        System.Diagnostics.Process.Start("calc.exe")
                    Catch ex As System.Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                    End Try
                Case "HelpContent"
                    Call ShowHelpContent()
                Case "Info"
                    Call m_IOEM.ShowAbout(Me)
                Case "Customize..."
                    Call ShowLanguageDialog()
                Case "Test Document Separation"
                    ' With no current document node, the separation test runs as a benchmark; with
                    ' a document selected, it displays separation for that document.
                    If (Me.CtlFileLists.DocNode Is Nothing) Then
                        DocSepBenchmark()
                    Else
                        DocSepDisplay(True)
                    End If
                Case "Validation Form..."
                    DisplayValidationFormDesigner(0)
                Case "Delete Validation Form"
                    DeleteValidationForm(0)
                Case "TestValidation"
                    ' When the project has exactly one validation instance, instance 0 is tested
                    ' without asking. Otherwise the user picks one, and a result of -1 or lower
                    ' skips the test.
                    Dim iInstanceToTest As Integer
                    If m_Project.ValidationInstances = 1 Then
                        iInstanceToTest = 0
                    Else
                        iInstanceToTest = GetInstance(Nothing)
                    End If

                    If iInstanceToTest > -1 Then
                        OnTestValidation(iInstanceToTest)
                    End If
                Case "TestVerification"
                    OnTestVerification()
                Case "UpgradeZoneLocs"
                    UpgradeZoneLocs()
                Case "ChangeLicense"
                    ChangeLicense()
                Case "ExtractSelectedClass"
                    OnExtractionBenchmark(clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass)
                Case "ExtractClassAndSublasses"
                    OnExtractionBenchmark(clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses)
                Case "ExtractAllClasses"
                    OnExtractionBenchmark(clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses)
                Case "Rename Template"
                    OnRenameTemplate()
                Case "Delete Template"
                    OnDeleteTemplate()
                Case "Template Properties"
                    OnTemplateProperties()
                Case "Add Template"
                    OnAddTemplate()
                ' The file-list source is set to the selection before the viewer opens, so the
                ' viewer shows the selected documents.
                Case "Display in Document Viewer"
                    CtlFileLists.FileListSource = DocViewerSource.DocViewerFromSelection
                    OnShowDocViewer()
                Case "Display in Selection List"
                    OnHideMatrix(False)
                    SetFileListMode(DocViewerSource.DocViewerFromSelection)
                Case "Add benchmark exception (valid)"
                    ' Both exception commands call the same handler and differ only in the status
                    ' they record: cscMEST_OK for valid, cscMEST_Unsure for unconfident.
                    OnAddException(CscResultMatrixExceptionStatus.cscMEST_OK)
                Case "Add benchmark exception (unconfident)"
                    OnAddException(CscResultMatrixExceptionStatus.cscMEST_Unsure)
                Case "Remove benchmark exception"
                    OnRemoveException()
                Case Else
                    ' Dynamic tools carry their index after a fixed prefix. For example,
                    ' "TOOLDisplayValForm2" becomes "2" after Replace and then 2 after CInt. A
                    ' suffix that is not numeric makes CInt throw, and the outer Catch reports it.
                    If e.Tool.Key.StartsWith("TOOLDisplayValForm") Then
                        Dim iFormIndex As Integer
                        iFormIndex = CInt(Replace(e.Tool.Key, "TOOLDisplayValForm", ""))
                        DisplayValidationFormDesigner(iFormIndex)
                    ElseIf e.Tool.Key.StartsWith("TOOLDeleteValForm") Then
                        Dim iFormIndex As Integer
                        iFormIndex = CInt(Replace(e.Tool.Key, "TOOLDeleteValForm", ""))
                        DeleteValidationForm(iFormIndex)
                    ElseIf e.Tool.Key.StartsWith("TOOLTestValidationInstance") Then
                        Dim iInstance As Integer
                        iInstance = CInt(Replace(e.Tool.Key, "TOOLTestValidationInstance", ""))
                        OnTestValidation(iInstance)
                        'CopyFromClass
                    ElseIf e.Tool.Key.StartsWith(TOOLKEY_CLASS) Then
                        Dim sClassName As String
                        Dim oClass As CscClass
                        Dim iInstance As Integer
                        Dim iIndex As Integer
                        Dim iValidasInstances As Integer

                        sClassName = DirectCast(e.Tool.SharedProps, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption
                        oClass = m_Project.ClassByName(sClassName)

                        ' Counts the validation instances whose local form is initialized for this
                        ' class, and remembers the last one found. For example, with three
                        ' instances and forms at 0 and 2, the count is 2 and the user is asked to
                        ' choose. With a form only at 2, instance 2 is used directly. With none,
                        ' iInstance keeps its default of 0.
                        iValidasInstances = 0
                        For iIndex = 0 To m_Project.ValidationInstances - 1
                            If oClass.LocalValidationForm(iIndex).Initialized Then
                                iValidasInstances = iValidasInstances + 1
                                iInstance = iIndex
                            End If
                        Next iIndex

                        ' A chooser result of -1 leaves the whole handler through Exit Sub, so
                        ' nothing is copied.
                        If iValidasInstances > 1 Then
                            iInstance = GetInstance(oClass)
                            If iInstance = -1 Then
                                Exit Sub
                            End If
                        End If

                        CopyFromClassAndInstance(oClass, iInstance)
                    Else
                        ' Any key not matched above, including one with an unknown prefix, is
                        ' shown to the user instead of being silently ignored.
                        MessageBox.Show("Unhandled Tool: " & e.Tool.Key, m_IOEM.MsgBoxTitle)
                    End If

            End Select
        Catch ex As System.Exception
            ' Exceptions whose message contains "XML" (a case-sensitive match) are shown as a
            ' plain error box. All others first reset the cursor to the default, since a handler
            ' may have left a wait cursor, and then open the detailed error dialog.
            If ex.Message.Contains("XML") Then
                MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Me.Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(ex, "", "", False)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens frmChooseInstance and returns whatever its Start call returns. Without a class it
    ''' passes an empty class name; with one it passes the class's Name. Callers in this method
    ''' treat -1 as no instance chosen.
    ''' </summary>
    Private Function GetInstance(Optional ByVal oClass As CscClass = Nothing) As Integer

        Dim i As New frmChooseInstance()
        If oClass Is Nothing Then
            GetInstance = i.Start("", m_Project)
        Else
            GetInstance = i.Start(oClass.Name, m_Project)
        End If

    End Function
#End Region
End Class
